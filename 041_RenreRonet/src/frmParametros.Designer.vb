<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametros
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New ClassLibrary1.UserControl1()
        Me.txtSucursal = New ClassLibrary1.UserControl1()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkIVAFacturacion = New System.Windows.Forms.CheckBox()
        Me.txtDecimales = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkAdicionales = New System.Windows.Forms.CheckBox()
        Me.chkAfectaIngreso = New System.Windows.Forms.CheckBox()
        Me.chkFact = New System.Windows.Forms.CheckBox()
        Me.btnSync = New System.Windows.Forms.Button()
        Me.panelCxP = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radConsecutivo = New System.Windows.Forms.RadioButton()
        Me.radProveedor = New System.Windows.Forms.RadioButton()
        Me.chkSincronizarCxC = New System.Windows.Forms.CheckBox()
        Me.panelCosto = New System.Windows.Forms.GroupBox()
        Me.chkCFD = New System.Windows.Forms.CheckBox()
        Me.radPivote = New System.Windows.Forms.RadioButton()
        Me.radPromedio = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optCorteZ = New System.Windows.Forms.RadioButton()
        Me.optCadaVenta = New System.Windows.Forms.RadioButton()
        Me.btnSaveBodegas = New System.Windows.Forms.Button()
        Me.gridAlmacenes = New System.Windows.Forms.DataGridView()
        Me.chkCloud = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarCxP = New System.Windows.Forms.CheckBox()
        Me.txtRegistros = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkAlmacenes = New System.Windows.Forms.CheckBox()
        Me.chkCFDI33 = New System.Windows.Forms.CheckBox()
        Me.chkCxP = New System.Windows.Forms.CheckBox()
        Me.chkCxC = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkSincronizarInve = New System.Windows.Forms.CheckBox()
        Me.chkIVA = New System.Windows.Forms.CheckBox()
        Me.chkNegativos = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.chkAfectar = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarProveedores = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarPOS = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radUbicacionDescripcion = New System.Windows.Forms.RadioButton()
        Me.radUbicacionCodigo = New System.Windows.Forms.RadioButton()
        Me.radLineaDescripcion = New System.Windows.Forms.RadioButton()
        Me.radLineaCodigo = New System.Windows.Forms.RadioButton()
        Me.radDescripcion = New System.Windows.Forms.RadioButton()
        Me.radCodigo = New System.Windows.Forms.RadioButton()
        Me.radCaptura = New System.Windows.Forms.RadioButton()
        Me.chkSincronizarClientes = New System.Windows.Forms.CheckBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkCFDI40 = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.panelCxP.SuspendLayout()
        Me.panelCosto.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gridAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 573)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(613, 24)
        Me.Panel1.TabIndex = 67
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(419, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(516, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Empresa"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(178, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "Sucursal"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEmpresa.Azul = False
        Me.txtEmpresa.BackColor = System.Drawing.Color.DarkGray
        Me.txtEmpresa.Bloqueado = False
        Me.txtEmpresa.ButtonVisible = False
        Me.txtEmpresa.Fecha = New Date(CType(0, Long))
        Me.txtEmpresa.Hora = Nothing
        Me.txtEmpresa.Location = New System.Drawing.Point(66, 12)
        Me.txtEmpresa.MaxCaracteres = 0
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Oracion = False
        Me.txtEmpresa.Password = False
        Me.txtEmpresa.PoderEscribir = True
        Me.txtEmpresa.Rojo = False
        Me.txtEmpresa.Size = New System.Drawing.Size(68, 20)
        Me.txtEmpresa.TabIndex = 69
        Me.txtEmpresa.Texto = ""
        Me.txtEmpresa.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Aleatorio
        Me.txtEmpresa.Valor = CType(0, Double)
        '
        'txtSucursal
        '
        Me.txtSucursal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSucursal.Azul = False
        Me.txtSucursal.BackColor = System.Drawing.Color.DarkGray
        Me.txtSucursal.Bloqueado = False
        Me.txtSucursal.ButtonVisible = False
        Me.txtSucursal.Fecha = New Date(CType(0, Long))
        Me.txtSucursal.Hora = Nothing
        Me.txtSucursal.Location = New System.Drawing.Point(230, 12)
        Me.txtSucursal.MaxCaracteres = 0
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Oracion = False
        Me.txtSucursal.Password = False
        Me.txtSucursal.PoderEscribir = True
        Me.txtSucursal.Rojo = False
        Me.txtSucursal.Size = New System.Drawing.Size(68, 20)
        Me.txtSucursal.TabIndex = 70
        Me.txtSucursal.Texto = ""
        Me.txtSucursal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Aleatorio
        Me.txtSucursal.Valor = CType(0, Double)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 40)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(589, 527)
        Me.TabControl1.TabIndex = 75
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkCFDI40)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.chkIVAFacturacion)
        Me.TabPage1.Controls.Add(Me.txtDecimales)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.chkAdicionales)
        Me.TabPage1.Controls.Add(Me.chkAfectaIngreso)
        Me.TabPage1.Controls.Add(Me.chkFact)
        Me.TabPage1.Controls.Add(Me.btnSync)
        Me.TabPage1.Controls.Add(Me.panelCxP)
        Me.TabPage1.Controls.Add(Me.chkSincronizarCxC)
        Me.TabPage1.Controls.Add(Me.panelCosto)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.btnSaveBodegas)
        Me.TabPage1.Controls.Add(Me.gridAlmacenes)
        Me.TabPage1.Controls.Add(Me.chkCloud)
        Me.TabPage1.Controls.Add(Me.chkSincronizarCxP)
        Me.TabPage1.Controls.Add(Me.txtRegistros)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.chkAlmacenes)
        Me.TabPage1.Controls.Add(Me.chkCFDI33)
        Me.TabPage1.Controls.Add(Me.chkCxP)
        Me.TabPage1.Controls.Add(Me.chkCxC)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.chkSincronizarInve)
        Me.TabPage1.Controls.Add(Me.chkIVA)
        Me.TabPage1.Controls.Add(Me.chkNegativos)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.chkAfectar)
        Me.TabPage1.Controls.Add(Me.chkSincronizarProveedores)
        Me.TabPage1.Controls.Add(Me.chkSincronizarPOS)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(581, 501)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Generales"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 371)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 13)
        Me.Label5.TabIndex = 139
        Me.Label5.Text = "En el modulo de Facturación"
        '
        'chkIVAFacturacion
        '
        Me.chkIVAFacturacion.AutoSize = True
        Me.chkIVAFacturacion.Location = New System.Drawing.Point(15, 390)
        Me.chkIVAFacturacion.Name = "chkIVAFacturacion"
        Me.chkIVAFacturacion.Size = New System.Drawing.Size(237, 17)
        Me.chkIVAFacturacion.TabIndex = 138
        Me.chkIVAFacturacion.Text = "Los precios se capturan con IVA desglozado"
        Me.chkIVAFacturacion.UseVisualStyleBackColor = True
        '
        'txtDecimales
        '
        Me.txtDecimales.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDecimales.Azul = False
        Me.txtDecimales.BackColor = System.Drawing.Color.DarkGray
        Me.txtDecimales.Bloqueado = False
        Me.txtDecimales.ButtonVisible = False
        Me.txtDecimales.Fecha = New Date(CType(0, Long))
        Me.txtDecimales.Hora = Nothing
        Me.txtDecimales.Location = New System.Drawing.Point(379, 131)
        Me.txtDecimales.MaxCaracteres = 0
        Me.txtDecimales.Name = "txtDecimales"
        Me.txtDecimales.Oracion = False
        Me.txtDecimales.Password = False
        Me.txtDecimales.PoderEscribir = True
        Me.txtDecimales.Rojo = False
        Me.txtDecimales.Size = New System.Drawing.Size(48, 20)
        Me.txtDecimales.TabIndex = 137
        Me.txtDecimales.Texto = ""
        Me.txtDecimales.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Aleatorio
        Me.txtDecimales.Valor = CType(0, Double)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(318, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 136
        Me.Label4.Text = "Decimales"
        '
        'chkAdicionales
        '
        Me.chkAdicionales.AutoSize = True
        Me.chkAdicionales.Location = New System.Drawing.Point(316, 240)
        Me.chkAdicionales.Name = "chkAdicionales"
        Me.chkAdicionales.Size = New System.Drawing.Size(184, 17)
        Me.chkAdicionales.TabIndex = 135
        Me.chkAdicionales.Text = "Datos adicionales en Facturación"
        Me.chkAdicionales.UseVisualStyleBackColor = True
        Me.chkAdicionales.Visible = False
        '
        'chkAfectaIngreso
        '
        Me.chkAfectaIngreso.AutoSize = True
        Me.chkAfectaIngreso.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkAfectaIngreso.Location = New System.Drawing.Point(317, 217)
        Me.chkAfectaIngreso.Name = "chkAfectaIngreso"
        Me.chkAfectaIngreso.Size = New System.Drawing.Size(268, 17)
        Me.chkAfectaIngreso.TabIndex = 134
        Me.chkAfectaIngreso.Text = "Las ventas de facturación/remisión afecta Ingresos"
        Me.chkAfectaIngreso.UseVisualStyleBackColor = True
        Me.chkAfectaIngreso.Visible = False
        '
        'chkFact
        '
        Me.chkFact.AutoSize = True
        Me.chkFact.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkFact.Location = New System.Drawing.Point(317, 198)
        Me.chkFact.Name = "chkFact"
        Me.chkFact.Size = New System.Drawing.Size(256, 17)
        Me.chkFact.TabIndex = 113
        Me.chkFact.Text = "Activar Promociones en Facturación/Remisiones"
        Me.chkFact.UseVisualStyleBackColor = True
        Me.chkFact.Visible = False
        '
        'btnSync
        '
        Me.btnSync.Image = My.Resources.Resources._1359854513_node_tree
        Me.btnSync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSync.Location = New System.Drawing.Point(352, 444)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(160, 21)
        Me.btnSync.TabIndex = 112
        Me.btnSync.Text = "Configurar Sincronización"
        Me.btnSync.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSync.UseVisualStyleBackColor = True
        Me.btnSync.Visible = False
        '
        'panelCxP
        '
        Me.panelCxP.Controls.Add(Me.Label3)
        Me.panelCxP.Controls.Add(Me.radConsecutivo)
        Me.panelCxP.Controls.Add(Me.radProveedor)
        Me.panelCxP.Location = New System.Drawing.Point(153, 240)
        Me.panelCxP.Name = "panelCxP"
        Me.panelCxP.Size = New System.Drawing.Size(158, 70)
        Me.panelCxP.TabIndex = 111
        Me.panelCxP.Visible = False
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(4, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 30)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "En compras usar para referencia de CxP"
        '
        'radConsecutivo
        '
        Me.radConsecutivo.AutoSize = True
        Me.radConsecutivo.Checked = True
        Me.radConsecutivo.Location = New System.Drawing.Point(4, 50)
        Me.radConsecutivo.Name = "radConsecutivo"
        Me.radConsecutivo.Size = New System.Drawing.Size(128, 17)
        Me.radConsecutivo.TabIndex = 1
        Me.radConsecutivo.TabStop = True
        Me.radConsecutivo.Text = "Consecutivo Compras"
        Me.radConsecutivo.UseVisualStyleBackColor = True
        '
        'radProveedor
        '
        Me.radProveedor.AutoSize = True
        Me.radProveedor.Location = New System.Drawing.Point(4, 33)
        Me.radProveedor.Name = "radProveedor"
        Me.radProveedor.Size = New System.Drawing.Size(94, 17)
        Me.radProveedor.TabIndex = 0
        Me.radProveedor.Text = "Ref Proveedor"
        Me.radProveedor.UseVisualStyleBackColor = True
        '
        'chkSincronizarCxC
        '
        Me.chkSincronizarCxC.AutoSize = True
        Me.chkSincronizarCxC.Enabled = False
        Me.chkSincronizarCxC.Location = New System.Drawing.Point(426, 473)
        Me.chkSincronizarCxC.Name = "chkSincronizarCxC"
        Me.chkSincronizarCxC.Size = New System.Drawing.Size(202, 17)
        Me.chkSincronizarCxC.TabIndex = 83
        Me.chkSincronizarCxC.Text = "Sincronizar CxC de Forma automática"
        Me.chkSincronizarCxC.UseVisualStyleBackColor = True
        Me.chkSincronizarCxC.Visible = False
        '
        'panelCosto
        '
        Me.panelCosto.Controls.Add(Me.chkCFD)
        Me.panelCosto.Controls.Add(Me.radPivote)
        Me.panelCosto.Controls.Add(Me.radPromedio)
        Me.panelCosto.Location = New System.Drawing.Point(15, 103)
        Me.panelCosto.Name = "panelCosto"
        Me.panelCosto.Size = New System.Drawing.Size(228, 112)
        Me.panelCosto.TabIndex = 110
        Me.panelCosto.TabStop = False
        Me.panelCosto.Text = "Costeo en Movs al Inventario (MINV)"
        '
        'chkCFD
        '
        Me.chkCFD.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkCFD.Location = New System.Drawing.Point(12, 67)
        Me.chkCFD.Name = "chkCFD"
        Me.chkCFD.Size = New System.Drawing.Size(210, 37)
        Me.chkCFD.TabIndex = 110
        Me.chkCFD.Text = "Afectar el Costo Capturado con las entradas que afectan el ultimo costo"
        Me.chkCFD.UseVisualStyleBackColor = True
        Me.chkCFD.Visible = False
        '
        'radPivote
        '
        Me.radPivote.AutoSize = True
        Me.radPivote.Location = New System.Drawing.Point(12, 41)
        Me.radPivote.Name = "radPivote"
        Me.radPivote.Size = New System.Drawing.Size(106, 17)
        Me.radPivote.TabIndex = 108
        Me.radPivote.TabStop = True
        Me.radPivote.Text = "Costo Capturable"
        Me.radPivote.UseVisualStyleBackColor = True
        '
        'radPromedio
        '
        Me.radPromedio.AutoSize = True
        Me.radPromedio.Location = New System.Drawing.Point(12, 19)
        Me.radPromedio.Name = "radPromedio"
        Me.radPromedio.Size = New System.Drawing.Size(99, 17)
        Me.radPromedio.TabIndex = 109
        Me.radPromedio.TabStop = True
        Me.radPromedio.Text = "Costo Promedio"
        Me.radPromedio.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optCorteZ)
        Me.GroupBox1.Controls.Add(Me.optCadaVenta)
        Me.GroupBox1.Location = New System.Drawing.Point(500, 126)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(228, 66)
        Me.GroupBox1.TabIndex = 109
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "En Punto de Venta Afectar el Inventario "
        Me.GroupBox1.Visible = False
        '
        'optCorteZ
        '
        Me.optCorteZ.AutoSize = True
        Me.optCorteZ.Location = New System.Drawing.Point(12, 41)
        Me.optCorteZ.Name = "optCorteZ"
        Me.optCorteZ.Size = New System.Drawing.Size(148, 17)
        Me.optCorteZ.TabIndex = 108
        Me.optCorteZ.TabStop = True
        Me.optCorteZ.Text = "Al realizar el Corte de Caja"
        Me.optCorteZ.UseVisualStyleBackColor = True
        '
        'optCadaVenta
        '
        Me.optCadaVenta.AutoSize = True
        Me.optCadaVenta.Location = New System.Drawing.Point(12, 19)
        Me.optCadaVenta.Name = "optCadaVenta"
        Me.optCadaVenta.Size = New System.Drawing.Size(95, 17)
        Me.optCadaVenta.TabIndex = 109
        Me.optCadaVenta.TabStop = True
        Me.optCadaVenta.Text = "En cada venta"
        Me.optCadaVenta.UseVisualStyleBackColor = True
        '
        'btnSaveBodegas
        '
        Me.btnSaveBodegas.Enabled = False
        Me.btnSaveBodegas.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnSaveBodegas.Location = New System.Drawing.Point(510, 393)
        Me.btnSaveBodegas.Name = "btnSaveBodegas"
        Me.btnSaveBodegas.Size = New System.Drawing.Size(51, 21)
        Me.btnSaveBodegas.TabIndex = 97
        Me.btnSaveBodegas.UseVisualStyleBackColor = True
        Me.btnSaveBodegas.Visible = False
        '
        'gridAlmacenes
        '
        Me.gridAlmacenes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAlmacenes.Enabled = False
        Me.gridAlmacenes.Location = New System.Drawing.Point(316, 293)
        Me.gridAlmacenes.Name = "gridAlmacenes"
        Me.gridAlmacenes.Size = New System.Drawing.Size(241, 94)
        Me.gridAlmacenes.TabIndex = 96
        Me.gridAlmacenes.Visible = False
        '
        'chkCloud
        '
        Me.chkCloud.AutoSize = True
        Me.chkCloud.Location = New System.Drawing.Point(352, 421)
        Me.chkCloud.Name = "chkCloud"
        Me.chkCloud.Size = New System.Drawing.Size(166, 17)
        Me.chkCloud.TabIndex = 95
        Me.chkCloud.Text = "Mandar información a la nube"
        Me.chkCloud.UseVisualStyleBackColor = True
        Me.chkCloud.Visible = False
        '
        'chkSincronizarCxP
        '
        Me.chkSincronizarCxP.AutoSize = True
        Me.chkSincronizarCxP.Enabled = False
        Me.chkSincronizarCxP.Location = New System.Drawing.Point(54, 473)
        Me.chkSincronizarCxP.Name = "chkSincronizarCxP"
        Me.chkSincronizarCxP.Size = New System.Drawing.Size(202, 17)
        Me.chkSincronizarCxP.TabIndex = 92
        Me.chkSincronizarCxP.Text = "Sincronizar CxP de Forma automática"
        Me.chkSincronizarCxP.UseVisualStyleBackColor = True
        Me.chkSincronizarCxP.Visible = False
        '
        'txtRegistros
        '
        Me.txtRegistros.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRegistros.Azul = False
        Me.txtRegistros.BackColor = System.Drawing.Color.DarkGray
        Me.txtRegistros.Bloqueado = False
        Me.txtRegistros.ButtonVisible = False
        Me.txtRegistros.Fecha = New Date(CType(0, Long))
        Me.txtRegistros.Hora = Nothing
        Me.txtRegistros.Location = New System.Drawing.Point(484, 25)
        Me.txtRegistros.MaxCaracteres = 0
        Me.txtRegistros.Name = "txtRegistros"
        Me.txtRegistros.Oracion = False
        Me.txtRegistros.Password = False
        Me.txtRegistros.PoderEscribir = True
        Me.txtRegistros.Rojo = False
        Me.txtRegistros.Size = New System.Drawing.Size(78, 20)
        Me.txtRegistros.TabIndex = 91
        Me.txtRegistros.Texto = ""
        Me.txtRegistros.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Aleatorio
        Me.txtRegistros.Valor = CType(0, Double)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(318, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 13)
        Me.Label9.TabIndex = 90
        Me.Label9.Text = "Número de Registros por Página"
        '
        'chkAlmacenes
        '
        Me.chkAlmacenes.AutoSize = True
        Me.chkAlmacenes.Location = New System.Drawing.Point(317, 270)
        Me.chkAlmacenes.Name = "chkAlmacenes"
        Me.chkAlmacenes.Size = New System.Drawing.Size(133, 17)
        Me.chkAlmacenes.TabIndex = 89
        Me.chkAlmacenes.Text = "Habilitar Multi Almacen"
        Me.chkAlmacenes.UseVisualStyleBackColor = True
        Me.chkAlmacenes.Visible = False
        '
        'chkCFDI33
        '
        Me.chkCFDI33.AutoSize = True
        Me.chkCFDI33.Location = New System.Drawing.Point(321, 60)
        Me.chkCFDI33.Name = "chkCFDI33"
        Me.chkCFDI33.Size = New System.Drawing.Size(96, 17)
        Me.chkCFDI33.TabIndex = 88
        Me.chkCFDI33.Text = "Emitir CFDI 3.3"
        Me.chkCFDI33.UseVisualStyleBackColor = True
        '
        'chkCxP
        '
        Me.chkCxP.AutoSize = True
        Me.chkCxP.Location = New System.Drawing.Point(16, 277)
        Me.chkCxP.Name = "chkCxP"
        Me.chkCxP.Size = New System.Drawing.Size(134, 17)
        Me.chkCxP.TabIndex = 87
        Me.chkCxP.Text = "Activar Modulo de CxP"
        Me.chkCxP.UseVisualStyleBackColor = True
        '
        'chkCxC
        '
        Me.chkCxC.AutoSize = True
        Me.chkCxC.Location = New System.Drawing.Point(16, 254)
        Me.chkCxC.Name = "chkCxC"
        Me.chkCxC.Size = New System.Drawing.Size(134, 17)
        Me.chkCxC.TabIndex = 86
        Me.chkCxC.Text = "Activar Modulo de CxC"
        Me.chkCxC.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources._1380257557_519840_52_Cloud_Sync
        Me.PictureBox1.Location = New System.Drawing.Point(316, 412)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 84
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'chkSincronizarInve
        '
        Me.chkSincronizarInve.AutoSize = True
        Me.chkSincronizarInve.Location = New System.Drawing.Point(262, 473)
        Me.chkSincronizarInve.Name = "chkSincronizarInve"
        Me.chkSincronizarInve.Size = New System.Drawing.Size(230, 17)
        Me.chkSincronizarInve.TabIndex = 82
        Me.chkSincronizarInve.Text = "Sincronizar Inventario de Forma automática"
        Me.chkSincronizarInve.UseVisualStyleBackColor = True
        Me.chkSincronizarInve.Visible = False
        '
        'chkIVA
        '
        Me.chkIVA.AutoSize = True
        Me.chkIVA.Enabled = False
        Me.chkIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIVA.Location = New System.Drawing.Point(15, 71)
        Me.chkIVA.Name = "chkIVA"
        Me.chkIVA.Size = New System.Drawing.Size(168, 17)
        Me.chkIVA.TabIndex = 81
        Me.chkIVA.Text = "Los Precios Incluyen IVA"
        Me.chkIVA.UseVisualStyleBackColor = True
        Me.chkIVA.Visible = False
        '
        'chkNegativos
        '
        Me.chkNegativos.AutoSize = True
        Me.chkNegativos.Enabled = False
        Me.chkNegativos.Location = New System.Drawing.Point(15, 48)
        Me.chkNegativos.Name = "chkNegativos"
        Me.chkNegativos.Size = New System.Drawing.Size(167, 17)
        Me.chkNegativos.TabIndex = 77
        Me.chkNegativos.Text = "Permitir Existencias Negativas"
        Me.chkNegativos.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(55, 444)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(291, 17)
        Me.CheckBox1.TabIndex = 76
        Me.CheckBox1.Text = "Las Notas de crédito automaticas requieren autorización"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'chkAfectar
        '
        Me.chkAfectar.AutoSize = True
        Me.chkAfectar.Location = New System.Drawing.Point(15, 23)
        Me.chkAfectar.Name = "chkAfectar"
        Me.chkAfectar.Size = New System.Drawing.Size(110, 17)
        Me.chkAfectar.TabIndex = 75
        Me.chkAfectar.Text = "Afectar Inventario"
        Me.chkAfectar.UseVisualStyleBackColor = True
        '
        'chkSincronizarProveedores
        '
        Me.chkSincronizarProveedores.AutoSize = True
        Me.chkSincronizarProveedores.Location = New System.Drawing.Point(444, 99)
        Me.chkSincronizarProveedores.Name = "chkSincronizarProveedores"
        Me.chkSincronizarProveedores.Size = New System.Drawing.Size(243, 17)
        Me.chkSincronizarProveedores.TabIndex = 94
        Me.chkSincronizarProveedores.Text = "Sincronizar Proveedores de Forma automática"
        Me.chkSincronizarProveedores.UseVisualStyleBackColor = True
        Me.chkSincronizarProveedores.Visible = False
        '
        'chkSincronizarPOS
        '
        Me.chkSincronizarPOS.AutoSize = True
        Me.chkSincronizarPOS.Location = New System.Drawing.Point(445, 134)
        Me.chkSincronizarPOS.Name = "chkSincronizarPOS"
        Me.chkSincronizarPOS.Size = New System.Drawing.Size(202, 17)
        Me.chkSincronizarPOS.TabIndex = 85
        Me.chkSincronizarPOS.Text = "Enviar Información de Cortes de POS"
        Me.chkSincronizarPOS.UseVisualStyleBackColor = True
        Me.chkSincronizarPOS.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(581, 501)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Configuraciones Adicionales"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radUbicacionDescripcion)
        Me.GroupBox2.Controls.Add(Me.radUbicacionCodigo)
        Me.GroupBox2.Controls.Add(Me.radLineaDescripcion)
        Me.GroupBox2.Controls.Add(Me.radLineaCodigo)
        Me.GroupBox2.Controls.Add(Me.radDescripcion)
        Me.GroupBox2.Controls.Add(Me.radCodigo)
        Me.GroupBox2.Controls.Add(Me.radCaptura)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 198)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Imprimir las partidas de pedidos"
        '
        'radUbicacionDescripcion
        '
        Me.radUbicacionDescripcion.AutoSize = True
        Me.radUbicacionDescripcion.Location = New System.Drawing.Point(10, 159)
        Me.radUbicacionDescripcion.Name = "radUbicacionDescripcion"
        Me.radUbicacionDescripcion.Size = New System.Drawing.Size(242, 17)
        Me.radUbicacionDescripcion.TabIndex = 6
        Me.radUbicacionDescripcion.Text = "Ordenadas por Ubicación y luego Descripción"
        Me.radUbicacionDescripcion.UseVisualStyleBackColor = True
        '
        'radUbicacionCodigo
        '
        Me.radUbicacionCodigo.AutoSize = True
        Me.radUbicacionCodigo.Location = New System.Drawing.Point(10, 136)
        Me.radUbicacionCodigo.Name = "radUbicacionCodigo"
        Me.radUbicacionCodigo.Size = New System.Drawing.Size(219, 17)
        Me.radUbicacionCodigo.TabIndex = 5
        Me.radUbicacionCodigo.Text = "Ordenadas por Ubicación y luego Código"
        Me.radUbicacionCodigo.UseVisualStyleBackColor = True
        '
        'radLineaDescripcion
        '
        Me.radLineaDescripcion.AutoSize = True
        Me.radLineaDescripcion.Location = New System.Drawing.Point(10, 113)
        Me.radLineaDescripcion.Name = "radLineaDescripcion"
        Me.radLineaDescripcion.Size = New System.Drawing.Size(238, 17)
        Me.radLineaDescripcion.TabIndex = 4
        Me.radLineaDescripcion.Text = "Ordenadas por Linea y luego por Descripción"
        Me.radLineaDescripcion.UseVisualStyleBackColor = True
        '
        'radLineaCodigo
        '
        Me.radLineaCodigo.AutoSize = True
        Me.radLineaCodigo.Location = New System.Drawing.Point(10, 90)
        Me.radLineaCodigo.Name = "radLineaCodigo"
        Me.radLineaCodigo.Size = New System.Drawing.Size(197, 17)
        Me.radLineaCodigo.TabIndex = 3
        Me.radLineaCodigo.Text = "Ordenadas por Linea y luego Código"
        Me.radLineaCodigo.UseVisualStyleBackColor = True
        '
        'radDescripcion
        '
        Me.radDescripcion.AutoSize = True
        Me.radDescripcion.Location = New System.Drawing.Point(10, 67)
        Me.radDescripcion.Name = "radDescripcion"
        Me.radDescripcion.Size = New System.Drawing.Size(154, 17)
        Me.radDescripcion.TabIndex = 2
        Me.radDescripcion.Text = "Ordenadas por Descripción"
        Me.radDescripcion.UseVisualStyleBackColor = True
        '
        'radCodigo
        '
        Me.radCodigo.AutoSize = True
        Me.radCodigo.Location = New System.Drawing.Point(10, 44)
        Me.radCodigo.Name = "radCodigo"
        Me.radCodigo.Size = New System.Drawing.Size(131, 17)
        Me.radCodigo.TabIndex = 1
        Me.radCodigo.Text = "Ordenadas por Código"
        Me.radCodigo.UseVisualStyleBackColor = True
        '
        'radCaptura
        '
        Me.radCaptura.AutoSize = True
        Me.radCaptura.Checked = True
        Me.radCaptura.Location = New System.Drawing.Point(10, 21)
        Me.radCaptura.Name = "radCaptura"
        Me.radCaptura.Size = New System.Drawing.Size(197, 17)
        Me.radCaptura.TabIndex = 0
        Me.radCaptura.TabStop = True
        Me.radCaptura.Text = "Como fueron capturadas las partidas"
        Me.radCaptura.UseVisualStyleBackColor = True
        '
        'chkSincronizarClientes
        '
        Me.chkSincronizarClientes.AutoSize = True
        Me.chkSincronizarClientes.Location = New System.Drawing.Point(369, 11)
        Me.chkSincronizarClientes.Name = "chkSincronizarClientes"
        Me.chkSincronizarClientes.Size = New System.Drawing.Size(220, 17)
        Me.chkSincronizarClientes.TabIndex = 93
        Me.chkSincronizarClientes.Text = "Sincronizar Clientes de Forma automática"
        Me.chkSincronizarClientes.UseVisualStyleBackColor = True
        Me.chkSincronizarClientes.Visible = False
        '
        'chkCFDI40
        '
        Me.chkCFDI40.AutoSize = True
        Me.chkCFDI40.Location = New System.Drawing.Point(321, 83)
        Me.chkCFDI40.Name = "chkCFDI40"
        Me.chkCFDI40.Size = New System.Drawing.Size(96, 17)
        Me.chkCFDI40.TabIndex = 140
        Me.chkCFDI40.Text = "Emitir CFDI 4.0"
        Me.chkCFDI40.UseVisualStyleBackColor = True
        '
        'frmParametros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 597)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkSincronizarClientes)
        Me.Name = "frmParametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parámetros generales"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.panelCxP.ResumeLayout(False)
        Me.panelCxP.PerformLayout()
        Me.panelCosto.ResumeLayout(False)
        Me.panelCosto.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.gridAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEmpresa As ClassLibrary1.UserControl1
    Friend WithEvents txtSucursal As ClassLibrary1.UserControl1
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radUbicacionDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents radUbicacionCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents radLineaDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents radLineaCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents radDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents radCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents radCaptura As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents chkAdicionales As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfectaIngreso As System.Windows.Forms.CheckBox
    Friend WithEvents chkFact As System.Windows.Forms.CheckBox
    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents panelCxP As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radConsecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents radProveedor As System.Windows.Forms.RadioButton
    Friend WithEvents panelCosto As System.Windows.Forms.GroupBox
    Friend WithEvents chkCFD As System.Windows.Forms.CheckBox
    Friend WithEvents radPivote As System.Windows.Forms.RadioButton
    Friend WithEvents radPromedio As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optCorteZ As System.Windows.Forms.RadioButton
    Friend WithEvents optCadaVenta As System.Windows.Forms.RadioButton
    Friend WithEvents btnSaveBodegas As System.Windows.Forms.Button
    Friend WithEvents gridAlmacenes As System.Windows.Forms.DataGridView
    Friend WithEvents chkCloud As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarProveedores As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarClientes As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarCxP As System.Windows.Forms.CheckBox
    Friend WithEvents txtRegistros As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkAlmacenes As System.Windows.Forms.CheckBox
    Friend WithEvents chkCFDI33 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCxP As System.Windows.Forms.CheckBox
    Friend WithEvents chkCxC As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarPOS As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkSincronizarCxC As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarInve As System.Windows.Forms.CheckBox
    Friend WithEvents chkIVA As System.Windows.Forms.CheckBox
    Friend WithEvents chkNegativos As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfectar As System.Windows.Forms.CheckBox
    Friend WithEvents txtDecimales As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkIVAFacturacion As System.Windows.Forms.CheckBox
    Friend WithEvents chkCFDI40 As System.Windows.Forms.CheckBox
End Class
