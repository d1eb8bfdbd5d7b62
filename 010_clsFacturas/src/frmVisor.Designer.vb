<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVisor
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExpExcel = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.btnCargar = New System.Windows.Forms.Button
        Me.txtRutaXML = New ClassLibrary1.UserControl1
        Me.cmdXML = New System.Windows.Forms.Button
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtFechaCancelacion = New ClassLibrary1.UserControl1
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtFechaEmbarque = New ClassLibrary1.UserControl1
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtFechaPedido = New ClassLibrary1.UserControl1
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPedido = New ClassLibrary1.UserControl1
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNoControl = New ClassLibrary1.UserControl1
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtCodigoCliente = New ClassLibrary1.UserControl1
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtClaveSuc = New ClassLibrary1.UserControl1
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtClaveProveedor = New ClassLibrary1.UserControl1
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtProveedor = New ClassLibrary1.UserControl1
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtCP = New ClassLibrary1.UserControl1
        Me.txtEstado = New ClassLibrary1.UserControl1
        Me.txtLocalidad = New ClassLibrary1.UserControl1
        Me.txtDireccion = New ClassLibrary1.UserControl1
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtImporte = New ClassLibrary1.UserControl1
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPrecio = New ClassLibrary1.UserControl1
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtCantidad = New ClassLibrary1.UserControl1
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtCódigo = New ClassLibrary1.UserControl1
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDescripcion = New ClassLibrary1.UserControl1
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtEmbarcarA = New ClassLibrary1.UserControl1
        Me.txtFacturarA = New ClassLibrary1.UserControl1
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtSerie = New ClassLibrary1.UserControl1
        Me.txtFolio = New ClassLibrary1.UserControl1
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtUsuario = New ClassLibrary1.UserControl1
        Me.Label24 = New System.Windows.Forms.Label
        Me.Pbar = New System.Windows.Forms.ProgressBar
        Me.Panel1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 714)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1170, 24)
        Me.Panel1.TabIndex = 125
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Enabled = False
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(879, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 8
        Me.btnExpExcel.Text = "E&xportar"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        Me.btnExpExcel.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsFacturas.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(976, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsFacturas.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1073, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnCargar)
        Me.groupBox2.Controls.Add(Me.txtRutaXML)
        Me.groupBox2.Controls.Add(Me.cmdXML)
        Me.groupBox2.Location = New System.Drawing.Point(12, 26)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(680, 45)
        Me.groupBox2.TabIndex = 126
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Ruta de Datos para los EDI"
        '
        'btnCargar
        '
        Me.btnCargar.Image = Global.clsFacturas.My.Resources.Resources._1358285155_arrow_refresh
        Me.btnCargar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCargar.Location = New System.Drawing.Point(575, 11)
        Me.btnCargar.Name = "btnCargar"
        Me.btnCargar.Size = New System.Drawing.Size(68, 28)
        Me.btnCargar.TabIndex = 72
        Me.btnCargar.Text = "Cargar"
        Me.btnCargar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCargar.UseVisualStyleBackColor = True
        '
        'txtRutaXML
        '
        Me.txtRutaXML.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRutaXML.Azul = False
        Me.txtRutaXML.BackColor = System.Drawing.SystemColors.Control
        Me.txtRutaXML.Bloqueado = False
        Me.txtRutaXML.ButtonVisible = False
        Me.txtRutaXML.Fecha = New Date(CType(0, Long))
        Me.txtRutaXML.Hora = Nothing
        Me.txtRutaXML.Location = New System.Drawing.Point(10, 15)
        Me.txtRutaXML.MaxCaracteres = 255
        Me.txtRutaXML.Name = "txtRutaXML"
        Me.txtRutaXML.Oracion = False
        Me.txtRutaXML.Password = False
        Me.txtRutaXML.PoderEscribir = True
        Me.txtRutaXML.Rojo = False
        Me.txtRutaXML.Size = New System.Drawing.Size(519, 20)
        Me.txtRutaXML.TabIndex = 70
        Me.txtRutaXML.Texto = ""
        Me.txtRutaXML.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtRutaXML.Valor = 0
        '
        'cmdXML
        '
        Me.cmdXML.Location = New System.Drawing.Point(532, 13)
        Me.cmdXML.Name = "cmdXML"
        Me.cmdXML.Size = New System.Drawing.Size(21, 23)
        Me.cmdXML.TabIndex = 71
        Me.cmdXML.Text = "..."
        Me.cmdXML.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(181, 79)
        Me.Grid.Margin = New System.Windows.Forms.Padding(5)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(511, 303)
        Me.Grid.TabIndex = 127
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 79)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(161, 303)
        Me.ListBox1.TabIndex = 128
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 665)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 138
        Me.Label13.Text = "Fecha cancelación"
        '
        'txtFechaCancelacion
        '
        Me.txtFechaCancelacion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaCancelacion.Azul = False
        Me.txtFechaCancelacion.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaCancelacion.Bloqueado = False
        Me.txtFechaCancelacion.ButtonVisible = False
        Me.txtFechaCancelacion.Fecha = New Date(CType(0, Long))
        Me.txtFechaCancelacion.Hora = Nothing
        Me.txtFechaCancelacion.Location = New System.Drawing.Point(12, 681)
        Me.txtFechaCancelacion.MaxCaracteres = 255
        Me.txtFechaCancelacion.Name = "txtFechaCancelacion"
        Me.txtFechaCancelacion.Oracion = False
        Me.txtFechaCancelacion.Password = False
        Me.txtFechaCancelacion.PoderEscribir = True
        Me.txtFechaCancelacion.Rojo = False
        Me.txtFechaCancelacion.Size = New System.Drawing.Size(107, 20)
        Me.txtFechaCancelacion.TabIndex = 137
        Me.txtFechaCancelacion.Texto = ""
        Me.txtFechaCancelacion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFechaCancelacion.Valor = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 613)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 13)
        Me.Label12.TabIndex = 136
        Me.Label12.Text = "Fecha de embarque"
        '
        'txtFechaEmbarque
        '
        Me.txtFechaEmbarque.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaEmbarque.Azul = False
        Me.txtFechaEmbarque.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaEmbarque.Bloqueado = False
        Me.txtFechaEmbarque.ButtonVisible = False
        Me.txtFechaEmbarque.Fecha = New Date(CType(0, Long))
        Me.txtFechaEmbarque.Hora = Nothing
        Me.txtFechaEmbarque.Location = New System.Drawing.Point(12, 629)
        Me.txtFechaEmbarque.MaxCaracteres = 255
        Me.txtFechaEmbarque.Name = "txtFechaEmbarque"
        Me.txtFechaEmbarque.Oracion = False
        Me.txtFechaEmbarque.Password = False
        Me.txtFechaEmbarque.PoderEscribir = True
        Me.txtFechaEmbarque.Rojo = False
        Me.txtFechaEmbarque.Size = New System.Drawing.Size(107, 20)
        Me.txtFechaEmbarque.TabIndex = 135
        Me.txtFechaEmbarque.Texto = ""
        Me.txtFechaEmbarque.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFechaEmbarque.Valor = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 560)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 134
        Me.Label11.Text = "Fecha pedido"
        '
        'txtFechaPedido
        '
        Me.txtFechaPedido.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaPedido.Azul = False
        Me.txtFechaPedido.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaPedido.Bloqueado = False
        Me.txtFechaPedido.ButtonVisible = False
        Me.txtFechaPedido.Fecha = New Date(CType(0, Long))
        Me.txtFechaPedido.Hora = Nothing
        Me.txtFechaPedido.Location = New System.Drawing.Point(12, 576)
        Me.txtFechaPedido.MaxCaracteres = 255
        Me.txtFechaPedido.Name = "txtFechaPedido"
        Me.txtFechaPedido.Oracion = False
        Me.txtFechaPedido.Password = False
        Me.txtFechaPedido.PoderEscribir = True
        Me.txtFechaPedido.Rojo = False
        Me.txtFechaPedido.Size = New System.Drawing.Size(107, 20)
        Me.txtFechaPedido.TabIndex = 133
        Me.txtFechaPedido.Texto = ""
        Me.txtFechaPedido.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFechaPedido.Valor = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 429)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 132
        Me.Label5.Text = "Pedido"
        '
        'txtPedido
        '
        Me.txtPedido.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPedido.Azul = False
        Me.txtPedido.BackColor = System.Drawing.SystemColors.Control
        Me.txtPedido.Bloqueado = False
        Me.txtPedido.ButtonVisible = False
        Me.txtPedido.Fecha = New Date(CType(0, Long))
        Me.txtPedido.Hora = Nothing
        Me.txtPedido.Location = New System.Drawing.Point(12, 445)
        Me.txtPedido.MaxCaracteres = 255
        Me.txtPedido.Name = "txtPedido"
        Me.txtPedido.Oracion = False
        Me.txtPedido.Password = False
        Me.txtPedido.PoderEscribir = True
        Me.txtPedido.Rojo = False
        Me.txtPedido.Size = New System.Drawing.Size(107, 20)
        Me.txtPedido.TabIndex = 131
        Me.txtPedido.Texto = ""
        Me.txtPedido.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtPedido.Valor = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 487)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "No Control"
        '
        'txtNoControl
        '
        Me.txtNoControl.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoControl.Azul = False
        Me.txtNoControl.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoControl.Bloqueado = False
        Me.txtNoControl.ButtonVisible = False
        Me.txtNoControl.Fecha = New Date(CType(0, Long))
        Me.txtNoControl.Hora = Nothing
        Me.txtNoControl.Location = New System.Drawing.Point(12, 503)
        Me.txtNoControl.MaxCaracteres = 255
        Me.txtNoControl.Name = "txtNoControl"
        Me.txtNoControl.Oracion = False
        Me.txtNoControl.Password = False
        Me.txtNoControl.PoderEscribir = True
        Me.txtNoControl.Rojo = False
        Me.txtNoControl.Size = New System.Drawing.Size(107, 20)
        Me.txtNoControl.TabIndex = 129
        Me.txtNoControl.Texto = ""
        Me.txtNoControl.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtNoControl.Valor = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(877, 422)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(74, 13)
        Me.Label21.TabIndex = 168
        Me.Label21.Text = "Código cliente"
        '
        'txtCodigoCliente
        '
        Me.txtCodigoCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoCliente.Azul = False
        Me.txtCodigoCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoCliente.Bloqueado = False
        Me.txtCodigoCliente.ButtonVisible = False
        Me.txtCodigoCliente.Fecha = New Date(CType(0, Long))
        Me.txtCodigoCliente.Hora = Nothing
        Me.txtCodigoCliente.Location = New System.Drawing.Point(877, 438)
        Me.txtCodigoCliente.MaxCaracteres = 255
        Me.txtCodigoCliente.Name = "txtCodigoCliente"
        Me.txtCodigoCliente.Oracion = False
        Me.txtCodigoCliente.Password = False
        Me.txtCodigoCliente.PoderEscribir = True
        Me.txtCodigoCliente.Rojo = False
        Me.txtCodigoCliente.Size = New System.Drawing.Size(135, 20)
        Me.txtCodigoCliente.TabIndex = 167
        Me.txtCodigoCliente.Texto = ""
        Me.txtCodigoCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtCodigoCliente.Valor = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(777, 171)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(34, 13)
        Me.Label20.TabIndex = 166
        Me.Label20.Text = "Clave"
        '
        'txtClaveSuc
        '
        Me.txtClaveSuc.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClaveSuc.Azul = False
        Me.txtClaveSuc.BackColor = System.Drawing.SystemColors.Control
        Me.txtClaveSuc.Bloqueado = False
        Me.txtClaveSuc.ButtonVisible = False
        Me.txtClaveSuc.Fecha = New Date(CType(0, Long))
        Me.txtClaveSuc.Hora = Nothing
        Me.txtClaveSuc.Location = New System.Drawing.Point(845, 168)
        Me.txtClaveSuc.MaxCaracteres = 255
        Me.txtClaveSuc.Name = "txtClaveSuc"
        Me.txtClaveSuc.Oracion = False
        Me.txtClaveSuc.Password = False
        Me.txtClaveSuc.PoderEscribir = True
        Me.txtClaveSuc.Rojo = False
        Me.txtClaveSuc.Size = New System.Drawing.Size(124, 20)
        Me.txtClaveSuc.TabIndex = 165
        Me.txtClaveSuc.Texto = ""
        Me.txtClaveSuc.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtClaveSuc.Valor = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(777, 377)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 164
        Me.Label18.Text = "Clave"
        '
        'txtClaveProveedor
        '
        Me.txtClaveProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClaveProveedor.Azul = False
        Me.txtClaveProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtClaveProveedor.Bloqueado = False
        Me.txtClaveProveedor.ButtonVisible = False
        Me.txtClaveProveedor.Fecha = New Date(CType(0, Long))
        Me.txtClaveProveedor.Hora = Nothing
        Me.txtClaveProveedor.Location = New System.Drawing.Point(845, 374)
        Me.txtClaveProveedor.MaxCaracteres = 255
        Me.txtClaveProveedor.Name = "txtClaveProveedor"
        Me.txtClaveProveedor.Oracion = False
        Me.txtClaveProveedor.Password = False
        Me.txtClaveProveedor.PoderEscribir = True
        Me.txtClaveProveedor.Rojo = False
        Me.txtClaveProveedor.Size = New System.Drawing.Size(270, 20)
        Me.txtClaveProveedor.TabIndex = 163
        Me.txtClaveProveedor.Texto = ""
        Me.txtClaveProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtClaveProveedor.Valor = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(718, 332)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 162
        Me.Label19.Text = "Proveedor"
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.Azul = False
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = False
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(718, 348)
        Me.txtProveedor.MaxCaracteres = 255
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(410, 20)
        Me.txtProveedor.TabIndex = 161
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtProveedor.Valor = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(777, 274)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(21, 13)
        Me.Label17.TabIndex = 160
        Me.Label17.Text = "CP"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(777, 248)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.TabIndex = 159
        Me.Label16.Text = "Estado"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(777, 224)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 158
        Me.Label15.Text = "Localidad"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(777, 197)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 13)
        Me.Label14.TabIndex = 157
        Me.Label14.Text = "Dirección"
        '
        'txtCP
        '
        Me.txtCP.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCP.Azul = False
        Me.txtCP.BackColor = System.Drawing.SystemColors.Control
        Me.txtCP.Bloqueado = False
        Me.txtCP.ButtonVisible = False
        Me.txtCP.Fecha = New Date(CType(0, Long))
        Me.txtCP.Hora = Nothing
        Me.txtCP.Location = New System.Drawing.Point(845, 269)
        Me.txtCP.MaxCaracteres = 255
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Oracion = False
        Me.txtCP.Password = False
        Me.txtCP.PoderEscribir = True
        Me.txtCP.Rojo = False
        Me.txtCP.Size = New System.Drawing.Size(270, 20)
        Me.txtCP.TabIndex = 156
        Me.txtCP.Texto = ""
        Me.txtCP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtCP.Valor = 0
        '
        'txtEstado
        '
        Me.txtEstado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEstado.Azul = False
        Me.txtEstado.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstado.Bloqueado = False
        Me.txtEstado.ButtonVisible = False
        Me.txtEstado.Fecha = New Date(CType(0, Long))
        Me.txtEstado.Hora = Nothing
        Me.txtEstado.Location = New System.Drawing.Point(845, 243)
        Me.txtEstado.MaxCaracteres = 255
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Oracion = False
        Me.txtEstado.Password = False
        Me.txtEstado.PoderEscribir = True
        Me.txtEstado.Rojo = False
        Me.txtEstado.Size = New System.Drawing.Size(270, 20)
        Me.txtEstado.TabIndex = 155
        Me.txtEstado.Texto = ""
        Me.txtEstado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtEstado.Valor = 0
        '
        'txtLocalidad
        '
        Me.txtLocalidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLocalidad.Azul = False
        Me.txtLocalidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalidad.Bloqueado = False
        Me.txtLocalidad.ButtonVisible = False
        Me.txtLocalidad.Fecha = New Date(CType(0, Long))
        Me.txtLocalidad.Hora = Nothing
        Me.txtLocalidad.Location = New System.Drawing.Point(845, 220)
        Me.txtLocalidad.MaxCaracteres = 255
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.Oracion = False
        Me.txtLocalidad.Password = False
        Me.txtLocalidad.PoderEscribir = True
        Me.txtLocalidad.Rojo = False
        Me.txtLocalidad.Size = New System.Drawing.Size(270, 20)
        Me.txtLocalidad.TabIndex = 154
        Me.txtLocalidad.Texto = ""
        Me.txtLocalidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtLocalidad.Valor = 0
        '
        'txtDireccion
        '
        Me.txtDireccion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDireccion.Azul = False
        Me.txtDireccion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDireccion.Bloqueado = False
        Me.txtDireccion.ButtonVisible = False
        Me.txtDireccion.Fecha = New Date(CType(0, Long))
        Me.txtDireccion.Hora = Nothing
        Me.txtDireccion.Location = New System.Drawing.Point(845, 194)
        Me.txtDireccion.MaxCaracteres = 255
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Oracion = False
        Me.txtDireccion.Password = False
        Me.txtDireccion.PoderEscribir = True
        Me.txtDireccion.Rojo = False
        Me.txtDireccion.Size = New System.Drawing.Size(270, 20)
        Me.txtDireccion.TabIndex = 153
        Me.txtDireccion.Texto = ""
        Me.txtDireccion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtDireccion.Valor = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(718, 626)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 13)
        Me.Label10.TabIndex = 152
        Me.Label10.Text = "Importe"
        '
        'txtImporte
        '
        Me.txtImporte.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtImporte.Azul = False
        Me.txtImporte.BackColor = System.Drawing.SystemColors.Control
        Me.txtImporte.Bloqueado = False
        Me.txtImporte.ButtonVisible = False
        Me.txtImporte.Fecha = New Date(CType(0, Long))
        Me.txtImporte.Hora = Nothing
        Me.txtImporte.Location = New System.Drawing.Point(718, 642)
        Me.txtImporte.MaxCaracteres = 255
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Oracion = False
        Me.txtImporte.Password = False
        Me.txtImporte.PoderEscribir = True
        Me.txtImporte.Rojo = False
        Me.txtImporte.Size = New System.Drawing.Size(135, 20)
        Me.txtImporte.TabIndex = 151
        Me.txtImporte.Texto = ""
        Me.txtImporte.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtImporte.Valor = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(715, 562)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 150
        Me.Label9.Text = "Precio"
        '
        'txtPrecio
        '
        Me.txtPrecio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio.Azul = False
        Me.txtPrecio.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(718, 590)
        Me.txtPrecio.MaxCaracteres = 255
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Rojo = False
        Me.txtPrecio.Size = New System.Drawing.Size(135, 20)
        Me.txtPrecio.TabIndex = 149
        Me.txtPrecio.Texto = ""
        Me.txtPrecio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtPrecio.Valor = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(718, 522)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 148
        Me.Label8.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad.Azul = False
        Me.txtCantidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(718, 538)
        Me.txtCantidad.MaxCaracteres = 255
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Rojo = False
        Me.txtCantidad.Size = New System.Drawing.Size(135, 20)
        Me.txtCantidad.TabIndex = 147
        Me.txtCantidad.Texto = ""
        Me.txtCantidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtCantidad.Valor = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(715, 410)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 146
        Me.Label7.Text = "Código"
        '
        'txtCódigo
        '
        Me.txtCódigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCódigo.Azul = False
        Me.txtCódigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCódigo.Bloqueado = False
        Me.txtCódigo.ButtonVisible = False
        Me.txtCódigo.Fecha = New Date(CType(0, Long))
        Me.txtCódigo.Hora = Nothing
        Me.txtCódigo.Location = New System.Drawing.Point(718, 438)
        Me.txtCódigo.MaxCaracteres = 255
        Me.txtCódigo.Name = "txtCódigo"
        Me.txtCódigo.Oracion = False
        Me.txtCódigo.Password = False
        Me.txtCódigo.PoderEscribir = True
        Me.txtCódigo.Rojo = False
        Me.txtCódigo.Size = New System.Drawing.Size(135, 20)
        Me.txtCódigo.TabIndex = 145
        Me.txtCódigo.Texto = ""
        Me.txtCódigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtCódigo.Valor = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(718, 472)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 144
        Me.Label6.Text = "Descripción"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.Azul = False
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(718, 488)
        Me.txtDescripcion.MaxCaracteres = 255
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Rojo = False
        Me.txtDescripcion.Size = New System.Drawing.Size(410, 20)
        Me.txtDescripcion.TabIndex = 143
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtDescripcion.Valor = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(718, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 142
        Me.Label3.Text = "Embarcar A"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(718, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 141
        Me.Label1.Text = "Facturar A"
        '
        'txtEmbarcarA
        '
        Me.txtEmbarcarA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEmbarcarA.Azul = False
        Me.txtEmbarcarA.BackColor = System.Drawing.SystemColors.Control
        Me.txtEmbarcarA.Bloqueado = False
        Me.txtEmbarcarA.ButtonVisible = False
        Me.txtEmbarcarA.Fecha = New Date(CType(0, Long))
        Me.txtEmbarcarA.Hora = Nothing
        Me.txtEmbarcarA.Location = New System.Drawing.Point(718, 142)
        Me.txtEmbarcarA.MaxCaracteres = 255
        Me.txtEmbarcarA.Name = "txtEmbarcarA"
        Me.txtEmbarcarA.Oracion = False
        Me.txtEmbarcarA.Password = False
        Me.txtEmbarcarA.PoderEscribir = True
        Me.txtEmbarcarA.Rojo = False
        Me.txtEmbarcarA.Size = New System.Drawing.Size(410, 20)
        Me.txtEmbarcarA.TabIndex = 140
        Me.txtEmbarcarA.Texto = ""
        Me.txtEmbarcarA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtEmbarcarA.Valor = 0
        '
        'txtFacturarA
        '
        Me.txtFacturarA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFacturarA.Azul = False
        Me.txtFacturarA.BackColor = System.Drawing.SystemColors.Control
        Me.txtFacturarA.Bloqueado = False
        Me.txtFacturarA.ButtonVisible = False
        Me.txtFacturarA.Fecha = New Date(CType(0, Long))
        Me.txtFacturarA.Hora = Nothing
        Me.txtFacturarA.Location = New System.Drawing.Point(718, 91)
        Me.txtFacturarA.MaxCaracteres = 255
        Me.txtFacturarA.Name = "txtFacturarA"
        Me.txtFacturarA.Oracion = False
        Me.txtFacturarA.Password = False
        Me.txtFacturarA.PoderEscribir = True
        Me.txtFacturarA.Rojo = False
        Me.txtFacturarA.Size = New System.Drawing.Size(410, 20)
        Me.txtFacturarA.TabIndex = 139
        Me.txtFacturarA.Texto = ""
        Me.txtFacturarA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFacturarA.Valor = 0
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(1033, 12)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 170
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(993, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 169
        Me.Label2.Text = "Fecha"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(977, 44)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(31, 13)
        Me.Label22.TabIndex = 171
        Me.Label22.Text = "Serie"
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
        Me.txtSerie.Location = New System.Drawing.Point(1014, 41)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 172
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtSerie.Valor = 0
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
        Me.txtFolio.Location = New System.Drawing.Point(1085, 41)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 174
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFolio.Valor = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(1050, 44)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(29, 13)
        Me.Label23.TabIndex = 173
        Me.Label23.Text = "Folio"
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
        Me.txtUsuario.Location = New System.Drawing.Point(912, 12)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(57, 20)
        Me.txtUsuario.TabIndex = 176
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(863, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(43, 13)
        Me.Label24.TabIndex = 175
        Me.Label24.Text = "Usuario"
        '
        'Pbar
        '
        Me.Pbar.Location = New System.Drawing.Point(718, 684)
        Me.Pbar.Name = "Pbar"
        Me.Pbar.Size = New System.Drawing.Size(429, 16)
        Me.Pbar.TabIndex = 177
        '
        'frmVisor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1170, 738)
        Me.Controls.Add(Me.Pbar)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtCodigoCliente)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtClaveSuc)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtClaveProveedor)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtCP)
        Me.Controls.Add(Me.txtEstado)
        Me.Controls.Add(Me.txtLocalidad)
        Me.Controls.Add(Me.txtDireccion)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtImporte)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCódigo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmbarcarA)
        Me.Controls.Add(Me.txtFacturarA)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtFechaCancelacion)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtFechaEmbarque)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtFechaPedido)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPedido)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNoControl)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmVisor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Visor de EDI"
        Me.Panel1.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRutaXML As ClassLibrary1.UserControl1
    Private WithEvents cmdXML As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFechaCancelacion As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFechaEmbarque As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFechaPedido As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPedido As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNoControl As ClassLibrary1.UserControl1
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtClaveSuc As ClassLibrary1.UserControl1
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtClaveProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents txtDireccion As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtImporte As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCódigo As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmbarcarA As ClassLibrary1.UserControl1
    Friend WithEvents txtFacturarA As ClassLibrary1.UserControl1
    Friend WithEvents btnCargar As System.Windows.Forms.Button
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Pbar As System.Windows.Forms.ProgressBar
End Class
