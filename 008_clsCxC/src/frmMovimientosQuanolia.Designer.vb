<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimientosQuanolia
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
        Me.optCargo = New System.Windows.Forms.RadioButton()
        Me.optAbono = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.optSIN = New System.Windows.Forms.RadioButton()
        Me.optCon = New System.Windows.Forms.RadioButton()
        Me.lblNombreConcepto = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tmrEnfoca = New System.Windows.Forms.Timer(Me.components)
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.lblMonto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lblConcepto = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.lblFechaV = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblCliente2 = New System.Windows.Forms.Label()
        Me.lblConcepto2 = New System.Windows.Forms.Label()
        Me.lblFecha2 = New System.Windows.Forms.Label()
        Me.lblNombreConcepto2 = New System.Windows.Forms.Label()
        Me.lblObservaciones2 = New System.Windows.Forms.Label()
        Me.lblDocumento2 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.grid2 = New System.Windows.Forms.DataGridView()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtFechaV = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtConcepto = New ClassLibrary1.UserControl1()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.txtFechaCargo = New ClassLibrary1.UserControl1()
        Me.txtAbono = New ClassLibrary1.UserControl1()
        Me.txtCargo = New ClassLibrary1.UserControl1()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.txtDocumento = New ClassLibrary1.UserControl1()
        Me.txtMonto = New ClassLibrary1.UserControl1()
        Me.txtMontoTotal = New ClassLibrary1.UserControl1()
        Me.txtFecha2 = New ClassLibrary1.UserControl1()
        Me.txtConcepto2 = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente2 = New ClassLibrary1.UserControl1()
        Me.txtMontoTotal2 = New ClassLibrary1.UserControl1()
        Me.txtCliente2 = New ClassLibrary1.UserControl1()
        Me.txtDocumento2 = New ClassLibrary1.UserControl1()
        Me.txtObservaciones2 = New ClassLibrary1.UserControl1()
        Me.txtSaldazo = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optCargo
        '
        Me.optCargo.AutoSize = True
        Me.optCargo.Enabled = False
        Me.optCargo.Location = New System.Drawing.Point(74, 8)
        Me.optCargo.Name = "optCargo"
        Me.optCargo.Size = New System.Drawing.Size(53, 17)
        Me.optCargo.TabIndex = 21
        Me.optCargo.Text = "Cargo"
        Me.optCargo.UseVisualStyleBackColor = True
        '
        'optAbono
        '
        Me.optAbono.AutoSize = True
        Me.optAbono.Enabled = False
        Me.optAbono.Location = New System.Drawing.Point(12, 8)
        Me.optAbono.Name = "optAbono"
        Me.optAbono.Size = New System.Drawing.Size(56, 17)
        Me.optAbono.TabIndex = 20
        Me.optAbono.Text = "Abono"
        Me.optAbono.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.optCargo)
        Me.Panel2.Controls.Add(Me.optAbono)
        Me.Panel2.Location = New System.Drawing.Point(419, 169)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(143, 31)
        Me.Panel2.TabIndex = 19
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'optSIN
        '
        Me.optSIN.AutoSize = True
        Me.optSIN.Location = New System.Drawing.Point(236, 61)
        Me.optSIN.Name = "optSIN"
        Me.optSIN.Size = New System.Drawing.Size(155, 17)
        Me.optSIN.TabIndex = 5
        Me.optSIN.Text = "Movimiento SIN Referencia"
        Me.optSIN.UseVisualStyleBackColor = True
        '
        'optCon
        '
        Me.optCon.AutoSize = True
        Me.optCon.Checked = True
        Me.optCon.Location = New System.Drawing.Point(75, 61)
        Me.optCon.Name = "optCon"
        Me.optCon.Size = New System.Drawing.Size(160, 17)
        Me.optCon.TabIndex = 4
        Me.optCon.TabStop = True
        Me.optCon.Text = "Movimiento CON Referencia"
        Me.optCon.UseVisualStyleBackColor = True
        '
        'lblNombreConcepto
        '
        Me.lblNombreConcepto.AutoSize = True
        Me.lblNombreConcepto.Location = New System.Drawing.Point(176, 182)
        Me.lblNombreConcepto.Name = "lblNombreConcepto"
        Me.lblNombreConcepto.Size = New System.Drawing.Size(53, 13)
        Me.lblNombreConcepto.TabIndex = 18
        Me.lblNombreConcepto.Text = "Concepto"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(226, 121)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Abonos"
        '
        'tmrEnfoca
        '
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Enabled = False
        Me.lblObservaciones.Location = New System.Drawing.Point(404, 238)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones.TabIndex = 30
        Me.lblObservaciones.Text = "Observaciones"
        Me.lblObservaciones.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.Enabled = False
        Me.lblDocumento.Location = New System.Drawing.Point(6, 241)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(62, 13)
        Me.lblDocumento.TabIndex = 26
        Me.lblDocumento.Text = "Documento"
        Me.lblDocumento.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnAñadir
        '
        Me.btnAñadir.Enabled = False
        Me.btnAñadir.Image = Global.clsCxC.My.Resources.Resources._1362448289_add
        Me.btnAñadir.Location = New System.Drawing.Point(817, 233)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(37, 23)
        Me.btnAñadir.TabIndex = 32
        Me.btnAñadir.UseVisualStyleBackColor = True
        '
        'lblMonto
        '
        Me.lblMonto.AutoSize = True
        Me.lblMonto.Enabled = False
        Me.lblMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonto.Location = New System.Drawing.Point(230, 238)
        Me.lblMonto.Name = "lblMonto"
        Me.lblMonto.Size = New System.Drawing.Size(42, 13)
        Me.lblMonto.TabIndex = 28
        Me.lblMonto.Text = "Monto"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(645, 462)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Monto Total"
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Location = New System.Drawing.Point(11, 333)
        Me.grid.Name = "grid"
        Me.grid.Size = New System.Drawing.Size(800, 119)
        Me.grid.TabIndex = 34
        Me.grid.TabStop = False
        '
        'btnDelete
        '
        Me.btnDelete.Image = Global.clsCxC.My.Resources.Resources._1362453404_remove
        Me.btnDelete.Location = New System.Drawing.Point(817, 333)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(22, 23)
        Me.btnDelete.TabIndex = 33
        Me.btnDelete.TabStop = False
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(448, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Saldo"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 317)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Movimientos a generar"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(33, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Cargo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(449, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Fecha"
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(9, 87)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 6
        Me.lblReferencia.Text = "Referencia"
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Enabled = False
        Me.lblFecha.Location = New System.Drawing.Point(31, 212)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha.TabIndex = 22
        Me.lblFecha.Text = "Fecha"
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = Global.clsCxC.My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(446, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 17
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = Global.clsCxC.My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(543, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 16
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsCxC.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(640, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 15
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'lblConcepto
        '
        Me.lblConcepto.AutoSize = True
        Me.lblConcepto.Enabled = False
        Me.lblConcepto.Location = New System.Drawing.Point(15, 181)
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Size = New System.Drawing.Size(53, 13)
        Me.lblConcepto.TabIndex = 16
        Me.lblConcepto.Text = "Concepto"
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(29, 20)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 0
        Me.lblCliente.Text = "Cliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 489)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(834, 24)
        Me.Panel1.TabIndex = 131
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsCxC.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(737, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 18
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblAviso
        '
        Me.lblAviso.ForeColor = System.Drawing.Color.Blue
        Me.lblAviso.Location = New System.Drawing.Point(9, 261)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(192, 29)
        Me.lblAviso.TabIndex = 132
        Me.lblAviso.Text = "Si el concepto es SIN Referencia, el documento será la referencia."
        Me.lblAviso.Visible = False
        '
        'lblFechaV
        '
        Me.lblFechaV.AutoSize = True
        Me.lblFechaV.Location = New System.Drawing.Point(207, 209)
        Me.lblFechaV.Name = "lblFechaV"
        Me.lblFechaV.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaV.TabIndex = 24
        Me.lblFechaV.Text = "Fecha Venc"
        Me.lblFechaV.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 661)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(63, 87)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabStop = False
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtObservaciones)
        Me.TabPage1.Controls.Add(Me.lblCliente)
        Me.TabPage1.Controls.Add(Me.txtFecha)
        Me.TabPage1.Controls.Add(Me.lblFechaV)
        Me.TabPage1.Controls.Add(Me.lblConcepto)
        Me.TabPage1.Controls.Add(Me.txtFechaV)
        Me.TabPage1.Controls.Add(Me.txtNombreCliente)
        Me.TabPage1.Controls.Add(Me.lblAviso)
        Me.TabPage1.Controls.Add(Me.lblFecha)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.txtCliente)
        Me.TabPage1.Controls.Add(Me.optSIN)
        Me.TabPage1.Controls.Add(Me.txtConcepto)
        Me.TabPage1.Controls.Add(Me.optCon)
        Me.TabPage1.Controls.Add(Me.txtReferencia)
        Me.TabPage1.Controls.Add(Me.lblNombreConcepto)
        Me.TabPage1.Controls.Add(Me.lblReferencia)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtFechaCargo)
        Me.TabPage1.Controls.Add(Me.txtAbono)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.lblObservaciones)
        Me.TabPage1.Controls.Add(Me.txtCargo)
        Me.TabPage1.Controls.Add(Me.txtSaldo)
        Me.TabPage1.Controls.Add(Me.lblDocumento)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.btnAñadir)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtDocumento)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.lblMonto)
        Me.TabPage1.Controls.Add(Me.btnDelete)
        Me.TabPage1.Controls.Add(Me.txtMonto)
        Me.TabPage1.Controls.Add(Me.grid)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtMontoTotal)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(55, 61)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Multiples Movimientos"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(493, 235)
        Me.txtObservaciones.MaxLength = 120
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(318, 55)
        Me.txtObservaciones.TabIndex = 31
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(55, 61)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Un Abono a varios Cargos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblCliente2
        '
        Me.lblCliente2.AutoSize = True
        Me.lblCliente2.Location = New System.Drawing.Point(24, 22)
        Me.lblCliente2.Name = "lblCliente2"
        Me.lblCliente2.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente2.TabIndex = 0
        Me.lblCliente2.Text = "Cliente"
        Me.lblCliente2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblConcepto2
        '
        Me.lblConcepto2.AutoSize = True
        Me.lblConcepto2.Location = New System.Drawing.Point(10, 51)
        Me.lblConcepto2.Name = "lblConcepto2"
        Me.lblConcepto2.Size = New System.Drawing.Size(53, 13)
        Me.lblConcepto2.TabIndex = 3
        Me.lblConcepto2.Text = "Concepto"
        '
        'lblFecha2
        '
        Me.lblFecha2.AutoSize = True
        Me.lblFecha2.Location = New System.Drawing.Point(683, 22)
        Me.lblFecha2.Name = "lblFecha2"
        Me.lblFecha2.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha2.TabIndex = 5
        Me.lblFecha2.Text = "Fecha"
        '
        'lblNombreConcepto2
        '
        Me.lblNombreConcepto2.AutoSize = True
        Me.lblNombreConcepto2.Location = New System.Drawing.Point(171, 52)
        Me.lblNombreConcepto2.Name = "lblNombreConcepto2"
        Me.lblNombreConcepto2.Size = New System.Drawing.Size(53, 13)
        Me.lblNombreConcepto2.TabIndex = 39
        Me.lblNombreConcepto2.Text = "Concepto"
        '
        'lblObservaciones2
        '
        Me.lblObservaciones2.AutoSize = True
        Me.lblObservaciones2.Location = New System.Drawing.Point(21, 456)
        Me.lblObservaciones2.Name = "lblObservaciones2"
        Me.lblObservaciones2.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones2.TabIndex = 13
        Me.lblObservaciones2.Text = "Observaciones"
        Me.lblObservaciones2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDocumento2
        '
        Me.lblDocumento2.AutoSize = True
        Me.lblDocumento2.Location = New System.Drawing.Point(36, 425)
        Me.lblDocumento2.Name = "lblDocumento2"
        Me.lblDocumento2.Size = New System.Drawing.Size(62, 13)
        Me.lblDocumento2.TabIndex = 9
        Me.lblDocumento2.Text = "Documento"
        Me.lblDocumento2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(21, 80)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(164, 13)
        Me.Label92.TabIndex = 7
        Me.Label92.Text = "Documentos pendientes de pago"
        '
        'grid2
        '
        Me.grid2.AllowUserToAddRows = False
        Me.grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid2.Location = New System.Drawing.Point(22, 95)
        Me.grid2.Name = "grid2"
        Me.grid2.Size = New System.Drawing.Size(800, 320)
        Me.grid2.TabIndex = 8
        Me.grid2.TabStop = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(681, 425)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(43, 13)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Abonos"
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
        Me.txtFecha.Location = New System.Drawing.Point(75, 209)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 23
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'txtFechaV
        '
        Me.txtFechaV.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaV.Azul = False
        Me.txtFechaV.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaV.Bloqueado = False
        Me.txtFechaV.ButtonVisible = True
        Me.txtFechaV.Fecha = New Date(CType(0, Long))
        Me.txtFechaV.Hora = Nothing
        Me.txtFechaV.Location = New System.Drawing.Point(276, 205)
        Me.txtFechaV.MaxCaracteres = 16
        Me.txtFechaV.Name = "txtFechaV"
        Me.txtFechaV.Oracion = False
        Me.txtFechaV.Password = False
        Me.txtFechaV.PoderEscribir = True
        Me.txtFechaV.Rojo = False
        Me.txtFechaV.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaV.TabIndex = 25
        Me.txtFechaV.Texto = Nothing
        Me.txtFechaV.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaV.Valor = 0.0R
        Me.txtFechaV.Visible = False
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(172, 17)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(434, 20)
        Me.txtNombreCliente.TabIndex = 3
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtNombreCliente.Valor = 0.0R
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.Azul = False
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(75, 17)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 1
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtCliente.Valor = 0.0R
        '
        'txtConcepto
        '
        Me.txtConcepto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtConcepto.Azul = False
        Me.txtConcepto.BackColor = System.Drawing.SystemColors.Control
        Me.txtConcepto.Bloqueado = False
        Me.txtConcepto.ButtonVisible = True
        Me.txtConcepto.Enabled = False
        Me.txtConcepto.Fecha = New Date(CType(0, Long))
        Me.txtConcepto.Hora = Nothing
        Me.txtConcepto.Location = New System.Drawing.Point(75, 179)
        Me.txtConcepto.MaxCaracteres = 16
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Oracion = False
        Me.txtConcepto.Password = False
        Me.txtConcepto.PoderEscribir = True
        Me.txtConcepto.Rojo = False
        Me.txtConcepto.Size = New System.Drawing.Size(95, 20)
        Me.txtConcepto.TabIndex = 17
        Me.txtConcepto.Texto = ""
        Me.txtConcepto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtConcepto.Valor = 0.0R
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.Azul = False
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.Bloqueado = False
        Me.txtReferencia.ButtonVisible = True
        Me.txtReferencia.Enabled = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(75, 84)
        Me.txtReferencia.MaxCaracteres = 20
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.PoderEscribir = True
        Me.txtReferencia.Rojo = False
        Me.txtReferencia.Size = New System.Drawing.Size(152, 20)
        Me.txtReferencia.TabIndex = 7
        Me.txtReferencia.Texto = ""
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtReferencia.Valor = 0.0R
        '
        'txtFechaCargo
        '
        Me.txtFechaCargo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaCargo.Azul = False
        Me.txtFechaCargo.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaCargo.Bloqueado = False
        Me.txtFechaCargo.ButtonVisible = True
        Me.txtFechaCargo.Enabled = False
        Me.txtFechaCargo.Fecha = New Date(CType(0, Long))
        Me.txtFechaCargo.Hora = Nothing
        Me.txtFechaCargo.Location = New System.Drawing.Point(489, 84)
        Me.txtFechaCargo.MaxCaracteres = 16
        Me.txtFechaCargo.Name = "txtFechaCargo"
        Me.txtFechaCargo.Oracion = False
        Me.txtFechaCargo.Password = False
        Me.txtFechaCargo.PoderEscribir = True
        Me.txtFechaCargo.Rojo = False
        Me.txtFechaCargo.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaCargo.TabIndex = 9
        Me.txtFechaCargo.Texto = Nothing
        Me.txtFechaCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaCargo.Valor = 0.0R
        '
        'txtAbono
        '
        Me.txtAbono.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbono.Azul = False
        Me.txtAbono.BackColor = System.Drawing.SystemColors.Control
        Me.txtAbono.Bloqueado = False
        Me.txtAbono.ButtonVisible = False
        Me.txtAbono.Enabled = False
        Me.txtAbono.Fecha = New Date(CType(0, Long))
        Me.txtAbono.Hora = Nothing
        Me.txtAbono.Location = New System.Drawing.Point(275, 118)
        Me.txtAbono.MaxCaracteres = 16
        Me.txtAbono.Name = "txtAbono"
        Me.txtAbono.Oracion = False
        Me.txtAbono.Password = False
        Me.txtAbono.PoderEscribir = True
        Me.txtAbono.Rojo = False
        Me.txtAbono.Size = New System.Drawing.Size(95, 20)
        Me.txtAbono.TabIndex = 13
        Me.txtAbono.Texto = Nothing
        Me.txtAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtAbono.Valor = 0.0R
        '
        'txtCargo
        '
        Me.txtCargo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCargo.Azul = False
        Me.txtCargo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCargo.Bloqueado = False
        Me.txtCargo.ButtonVisible = False
        Me.txtCargo.Enabled = False
        Me.txtCargo.Fecha = New Date(CType(0, Long))
        Me.txtCargo.Hora = Nothing
        Me.txtCargo.Location = New System.Drawing.Point(75, 118)
        Me.txtCargo.MaxCaracteres = 16
        Me.txtCargo.Name = "txtCargo"
        Me.txtCargo.Oracion = False
        Me.txtCargo.Password = False
        Me.txtCargo.PoderEscribir = True
        Me.txtCargo.Rojo = False
        Me.txtCargo.Size = New System.Drawing.Size(95, 20)
        Me.txtCargo.TabIndex = 11
        Me.txtCargo.Texto = Nothing
        Me.txtCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtCargo.Valor = 0.0R
        '
        'txtSaldo
        '
        Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo.Azul = False
        Me.txtSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldo.Bloqueado = False
        Me.txtSaldo.ButtonVisible = False
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Fecha = New Date(CType(0, Long))
        Me.txtSaldo.Hora = Nothing
        Me.txtSaldo.Location = New System.Drawing.Point(488, 118)
        Me.txtSaldo.MaxCaracteres = 16
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(95, 20)
        Me.txtSaldo.TabIndex = 15
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtSaldo.Valor = 0.0R
        '
        'txtDocumento
        '
        Me.txtDocumento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDocumento.Azul = False
        Me.txtDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDocumento.Bloqueado = False
        Me.txtDocumento.ButtonVisible = False
        Me.txtDocumento.Enabled = False
        Me.txtDocumento.Fecha = New Date(CType(0, Long))
        Me.txtDocumento.Hora = Nothing
        Me.txtDocumento.Location = New System.Drawing.Point(75, 238)
        Me.txtDocumento.MaxCaracteres = 20
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Oracion = False
        Me.txtDocumento.Password = False
        Me.txtDocumento.PoderEscribir = True
        Me.txtDocumento.Rojo = False
        Me.txtDocumento.Size = New System.Drawing.Size(126, 20)
        Me.txtDocumento.TabIndex = 27
        Me.txtDocumento.Texto = ""
        Me.txtDocumento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtDocumento.Valor = 0.0R
        '
        'txtMonto
        '
        Me.txtMonto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMonto.Azul = False
        Me.txtMonto.BackColor = System.Drawing.SystemColors.Control
        Me.txtMonto.Bloqueado = False
        Me.txtMonto.ButtonVisible = True
        Me.txtMonto.Enabled = False
        Me.txtMonto.Fecha = New Date(CType(0, Long))
        Me.txtMonto.Hora = Nothing
        Me.txtMonto.Location = New System.Drawing.Point(276, 235)
        Me.txtMonto.MaxCaracteres = 16
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Oracion = False
        Me.txtMonto.Password = False
        Me.txtMonto.PoderEscribir = True
        Me.txtMonto.Rojo = False
        Me.txtMonto.Size = New System.Drawing.Size(119, 20)
        Me.txtMonto.TabIndex = 29
        Me.txtMonto.Texto = Nothing
        Me.txtMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtMonto.Valor = 0.0R
        '
        'txtMontoTotal
        '
        Me.txtMontoTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoTotal.Azul = False
        Me.txtMontoTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtMontoTotal.Bloqueado = False
        Me.txtMontoTotal.ButtonVisible = False
        Me.txtMontoTotal.Enabled = False
        Me.txtMontoTotal.Fecha = New Date(CType(0, Long))
        Me.txtMontoTotal.Hora = Nothing
        Me.txtMontoTotal.Location = New System.Drawing.Point(716, 458)
        Me.txtMontoTotal.MaxCaracteres = 16
        Me.txtMontoTotal.Name = "txtMontoTotal"
        Me.txtMontoTotal.Oracion = False
        Me.txtMontoTotal.Password = False
        Me.txtMontoTotal.PoderEscribir = True
        Me.txtMontoTotal.Rojo = False
        Me.txtMontoTotal.Size = New System.Drawing.Size(95, 20)
        Me.txtMontoTotal.TabIndex = 36
        Me.txtMontoTotal.Texto = Nothing
        Me.txtMontoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtMontoTotal.Valor = 0.0R
        '
        'txtFecha2
        '
        Me.txtFecha2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha2.Azul = False
        Me.txtFecha2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha2.Bloqueado = False
        Me.txtFecha2.ButtonVisible = True
        Me.txtFecha2.Fecha = New Date(CType(0, Long))
        Me.txtFecha2.Hora = Nothing
        Me.txtFecha2.Location = New System.Drawing.Point(724, 19)
        Me.txtFecha2.MaxCaracteres = 16
        Me.txtFecha2.Name = "txtFecha2"
        Me.txtFecha2.Oracion = False
        Me.txtFecha2.Password = False
        Me.txtFecha2.PoderEscribir = True
        Me.txtFecha2.Rojo = False
        Me.txtFecha2.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha2.TabIndex = 6
        Me.txtFecha2.TabStop = False
        Me.txtFecha2.Texto = Nothing
        Me.txtFecha2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha2.Valor = 0.0R
        '
        'txtConcepto2
        '
        Me.txtConcepto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtConcepto2.Azul = False
        Me.txtConcepto2.BackColor = System.Drawing.SystemColors.Control
        Me.txtConcepto2.Bloqueado = False
        Me.txtConcepto2.ButtonVisible = True
        Me.txtConcepto2.Fecha = New Date(CType(0, Long))
        Me.txtConcepto2.Hora = Nothing
        Me.txtConcepto2.Location = New System.Drawing.Point(70, 49)
        Me.txtConcepto2.MaxCaracteres = 16
        Me.txtConcepto2.Name = "txtConcepto2"
        Me.txtConcepto2.Oracion = False
        Me.txtConcepto2.Password = False
        Me.txtConcepto2.PoderEscribir = True
        Me.txtConcepto2.Rojo = False
        Me.txtConcepto2.Size = New System.Drawing.Size(95, 20)
        Me.txtConcepto2.TabIndex = 4
        Me.txtConcepto2.Texto = ""
        Me.txtConcepto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtConcepto2.Valor = 0.0R
        '
        'txtNombreCliente2
        '
        Me.txtNombreCliente2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente2.Azul = False
        Me.txtNombreCliente2.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente2.Bloqueado = False
        Me.txtNombreCliente2.ButtonVisible = False
        Me.txtNombreCliente2.Enabled = False
        Me.txtNombreCliente2.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente2.Hora = Nothing
        Me.txtNombreCliente2.Location = New System.Drawing.Point(167, 19)
        Me.txtNombreCliente2.MaxCaracteres = 16
        Me.txtNombreCliente2.Name = "txtNombreCliente2"
        Me.txtNombreCliente2.Oracion = False
        Me.txtNombreCliente2.Password = False
        Me.txtNombreCliente2.PoderEscribir = True
        Me.txtNombreCliente2.Rojo = False
        Me.txtNombreCliente2.Size = New System.Drawing.Size(434, 20)
        Me.txtNombreCliente2.TabIndex = 2
        Me.txtNombreCliente2.Texto = ""
        Me.txtNombreCliente2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtNombreCliente2.Valor = 0.0R
        '
        'txtMontoTotal2
        '
        Me.txtMontoTotal2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoTotal2.Azul = False
        Me.txtMontoTotal2.BackColor = System.Drawing.SystemColors.Control
        Me.txtMontoTotal2.Bloqueado = False
        Me.txtMontoTotal2.ButtonVisible = False
        Me.txtMontoTotal2.Fecha = New Date(CType(0, Long))
        Me.txtMontoTotal2.Hora = Nothing
        Me.txtMontoTotal2.Location = New System.Drawing.Point(727, 422)
        Me.txtMontoTotal2.MaxCaracteres = 16
        Me.txtMontoTotal2.Name = "txtMontoTotal2"
        Me.txtMontoTotal2.Oracion = False
        Me.txtMontoTotal2.Password = False
        Me.txtMontoTotal2.PoderEscribir = False
        Me.txtMontoTotal2.Rojo = True
        Me.txtMontoTotal2.Size = New System.Drawing.Size(95, 20)
        Me.txtMontoTotal2.TabIndex = 12
        Me.txtMontoTotal2.Texto = Nothing
        Me.txtMontoTotal2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtMontoTotal2.Valor = 0.0R
        '
        'txtCliente2
        '
        Me.txtCliente2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente2.Azul = False
        Me.txtCliente2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente2.Bloqueado = False
        Me.txtCliente2.ButtonVisible = True
        Me.txtCliente2.Fecha = New Date(CType(0, Long))
        Me.txtCliente2.Hora = Nothing
        Me.txtCliente2.Location = New System.Drawing.Point(70, 19)
        Me.txtCliente2.MaxCaracteres = 16
        Me.txtCliente2.Name = "txtCliente2"
        Me.txtCliente2.Oracion = False
        Me.txtCliente2.Password = False
        Me.txtCliente2.PoderEscribir = True
        Me.txtCliente2.Rojo = False
        Me.txtCliente2.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente2.TabIndex = 1
        Me.txtCliente2.Texto = ""
        Me.txtCliente2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtCliente2.Valor = 0.0R
        '
        'txtDocumento2
        '
        Me.txtDocumento2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDocumento2.Azul = False
        Me.txtDocumento2.BackColor = System.Drawing.SystemColors.Control
        Me.txtDocumento2.Bloqueado = False
        Me.txtDocumento2.ButtonVisible = False
        Me.txtDocumento2.Fecha = New Date(CType(0, Long))
        Me.txtDocumento2.Hora = Nothing
        Me.txtDocumento2.Location = New System.Drawing.Point(105, 422)
        Me.txtDocumento2.MaxCaracteres = 20
        Me.txtDocumento2.Name = "txtDocumento2"
        Me.txtDocumento2.Oracion = False
        Me.txtDocumento2.Password = False
        Me.txtDocumento2.PoderEscribir = True
        Me.txtDocumento2.Rojo = False
        Me.txtDocumento2.Size = New System.Drawing.Size(152, 20)
        Me.txtDocumento2.TabIndex = 10
        Me.txtDocumento2.Texto = ""
        Me.txtDocumento2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtDocumento2.Valor = 0.0R
        '
        'txtObservaciones2
        '
        Me.txtObservaciones2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones2.Azul = False
        Me.txtObservaciones2.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones2.Bloqueado = False
        Me.txtObservaciones2.ButtonVisible = False
        Me.txtObservaciones2.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones2.Hora = Nothing
        Me.txtObservaciones2.Location = New System.Drawing.Point(105, 453)
        Me.txtObservaciones2.MaxCaracteres = 120
        Me.txtObservaciones2.Name = "txtObservaciones2"
        Me.txtObservaciones2.Oracion = False
        Me.txtObservaciones2.Password = False
        Me.txtObservaciones2.PoderEscribir = True
        Me.txtObservaciones2.Rojo = False
        Me.txtObservaciones2.Size = New System.Drawing.Size(717, 20)
        Me.txtObservaciones2.TabIndex = 14
        Me.txtObservaciones2.Texto = ""
        Me.txtObservaciones2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Carácter
        Me.txtObservaciones2.Valor = 0.0R
        '
        'txtSaldazo
        '
        Me.txtSaldazo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldazo.Azul = True
        Me.txtSaldazo.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldazo.Bloqueado = False
        Me.txtSaldazo.ButtonVisible = False
        Me.txtSaldazo.Fecha = New Date(CType(0, Long))
        Me.txtSaldazo.Hora = Nothing
        Me.txtSaldazo.Location = New System.Drawing.Point(724, 69)
        Me.txtSaldazo.MaxCaracteres = 16
        Me.txtSaldazo.Name = "txtSaldazo"
        Me.txtSaldazo.Oracion = False
        Me.txtSaldazo.Password = False
        Me.txtSaldazo.PoderEscribir = False
        Me.txtSaldazo.Rojo = False
        Me.txtSaldazo.Size = New System.Drawing.Size(95, 20)
        Me.txtSaldazo.TabIndex = 133
        Me.txtSaldazo.Texto = Nothing
        Me.txtSaldazo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtSaldazo.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(686, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 132
        Me.Label1.Text = "Saldo"
        '
        'frmMovimientosQuanolia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 513)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtSaldazo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCliente2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtFecha2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblConcepto2)
        Me.Controls.Add(Me.txtConcepto2)
        Me.Controls.Add(Me.txtNombreCliente2)
        Me.Controls.Add(Me.txtMontoTotal2)
        Me.Controls.Add(Me.lblFecha2)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtCliente2)
        Me.Controls.Add(Me.grid2)
        Me.Controls.Add(Me.txtDocumento2)
        Me.Controls.Add(Me.lblNombreConcepto2)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.lblObservaciones2)
        Me.Controls.Add(Me.lblDocumento2)
        Me.Controls.Add(Me.txtObservaciones2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmMovimientosQuanolia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Movimientos CxC"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents optCargo As System.Windows.Forms.RadioButton
    Friend WithEvents optAbono As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents optSIN As System.Windows.Forms.RadioButton
    Friend WithEvents optCon As System.Windows.Forms.RadioButton
    Friend WithEvents lblNombreConcepto As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tmrEnfoca As System.Windows.Forms.Timer
    Friend WithEvents txtAbono As ClassLibrary1.UserControl1
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents lblDocumento As System.Windows.Forms.Label
    Friend WithEvents btnAñadir As System.Windows.Forms.Button
    Friend WithEvents txtDocumento As ClassLibrary1.UserControl1
    Friend WithEvents lblMonto As System.Windows.Forms.Label
    Friend WithEvents txtMonto As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMontoTotal As ClassLibrary1.UserControl1
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents txtCargo As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFechaCargo As ClassLibrary1.UserControl1
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents txtConcepto As ClassLibrary1.UserControl1
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents lblConcepto As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents lblFechaV As System.Windows.Forms.Label
    Friend WithEvents txtFechaV As ClassLibrary1.UserControl1
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblCliente2 As System.Windows.Forms.Label
    Friend WithEvents txtFecha2 As ClassLibrary1.UserControl1
    Friend WithEvents lblConcepto2 As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente2 As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha2 As System.Windows.Forms.Label
    Friend WithEvents txtCliente2 As ClassLibrary1.UserControl1
    Friend WithEvents txtConcepto2 As ClassLibrary1.UserControl1
    Friend WithEvents lblNombreConcepto2 As System.Windows.Forms.Label
    Friend WithEvents lblObservaciones2 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones2 As ClassLibrary1.UserControl1
    Friend WithEvents lblDocumento2 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtDocumento2 As ClassLibrary1.UserControl1
    Friend WithEvents grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtMontoTotal2 As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtSaldazo As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
