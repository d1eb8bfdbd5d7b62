<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenerales33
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGenerales33))
        Me.tabControl1 = New System.Windows.Forms.TabControl()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.panel3 = New System.Windows.Forms.Panel()
        Me.cboRegimen = New System.Windows.Forms.ComboBox()
        Me.txtLugarExpedicion = New ClassLibrary1.UserControl1()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.txtEstado = New ClassLibrary1.UserControl1()
        Me.txtLocalidad = New ClassLibrary1.UserControl1()
        Me.txtCP = New ClassLibrary1.UserControl1()
        Me.txtMunicipio = New ClassLibrary1.UserControl1()
        Me.txtColonia = New ClassLibrary1.UserControl1()
        Me.txtNoInterior = New ClassLibrary1.UserControl1()
        Me.txtNoExterior = New ClassLibrary1.UserControl1()
        Me.txtCalle = New ClassLibrary1.UserControl1()
        Me.txtRFC = New ClassLibrary1.UserControl1()
        Me.txtNombreRazon = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkExpedicion = New System.Windows.Forms.CheckBox()
        Me.txtReferenciaEmision = New ClassLibrary1.UserControl1()
        Me.txtEstadoEmision = New ClassLibrary1.UserControl1()
        Me.txtLocalidadEmision = New ClassLibrary1.UserControl1()
        Me.txtCPEmision = New ClassLibrary1.UserControl1()
        Me.txtMunicipioEmision = New ClassLibrary1.UserControl1()
        Me.txtColoniaEmision = New ClassLibrary1.UserControl1()
        Me.txtNoInteriorEmision = New ClassLibrary1.UserControl1()
        Me.txtNoExteriorEmision = New ClassLibrary1.UserControl1()
        Me.txtCalleEmision = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.radrenrero = New System.Windows.Forms.RadioButton()
        Me.radHotmail = New System.Windows.Forms.RadioButton()
        Me.radGmail = New System.Windows.Forms.RadioButton()
        Me.btnVerificar = New System.Windows.Forms.Button()
        Me.groupGmail = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblRemitente = New System.Windows.Forms.Label()
        Me.txtRemitente = New ClassLibrary1.UserControl1()
        Me.lblContraseña = New System.Windows.Forms.Label()
        Me.txtContraseñaGmail = New System.Windows.Forms.TextBox()
        Me.lblCuenta = New System.Windows.Forms.Label()
        Me.txtCuentaGmail = New ClassLibrary1.UserControl1()
        Me.chkGmail = New System.Windows.Forms.CheckBox()
        Me.txtClavePrivada = New System.Windows.Forms.TextBox()
        Me.txtVigenciaFin = New System.Windows.Forms.TextBox()
        Me.txtVigenciaIni = New System.Windows.Forms.TextBox()
        Me.lblVencimiento = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.txtNumeroSerie = New System.Windows.Forms.TextBox()
        Me.lblNumeroSerie = New System.Windows.Forms.Label()
        Me.btnValidar = New System.Windows.Forms.Button()
        Me.chkEmitir = New System.Windows.Forms.CheckBox()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtRutaXML = New ClassLibrary1.UserControl1()
        Me.cmdXML = New System.Windows.Forms.Button()
        Me.groupCFDI = New System.Windows.Forms.GroupBox()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtContraseña = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btnLlave = New System.Windows.Forms.Button()
        Me.txtLlave = New ClassLibrary1.UserControl1()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnCertificado = New System.Windows.Forms.Button()
        Me.txtCertificado = New ClassLibrary1.UserControl1()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnActivar = New System.Windows.Forms.Button()
        Me.btnSiguiente = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.tabControl1.SuspendLayout()
        Me.tabPage1.SuspendLayout()
        Me.panel3.SuspendLayout()
        Me.tabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.groupGmail.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox2.SuspendLayout()
        Me.groupCFDI.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.tabPage1)
        Me.tabControl1.Controls.Add(Me.tabPage3)
        Me.tabControl1.Controls.Add(Me.tabPage5)
        Me.tabControl1.Location = New System.Drawing.Point(7, 12)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(752, 480)
        Me.tabControl1.TabIndex = 2
        '
        'tabPage1
        '
        Me.tabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tabPage1.Controls.Add(Me.panel3)
        Me.tabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage1.Size = New System.Drawing.Size(744, 454)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "Datos Emisor"
        '
        'panel3
        '
        Me.panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.panel3.Controls.Add(Me.cboRegimen)
        Me.panel3.Controls.Add(Me.txtLugarExpedicion)
        Me.panel3.Controls.Add(Me.Label24)
        Me.panel3.Controls.Add(Me.txtReferencia)
        Me.panel3.Controls.Add(Me.txtEstado)
        Me.panel3.Controls.Add(Me.txtLocalidad)
        Me.panel3.Controls.Add(Me.txtCP)
        Me.panel3.Controls.Add(Me.txtMunicipio)
        Me.panel3.Controls.Add(Me.txtColonia)
        Me.panel3.Controls.Add(Me.txtNoInterior)
        Me.panel3.Controls.Add(Me.txtNoExterior)
        Me.panel3.Controls.Add(Me.txtCalle)
        Me.panel3.Controls.Add(Me.txtRFC)
        Me.panel3.Controls.Add(Me.txtNombreRazon)
        Me.panel3.Controls.Add(Me.Label13)
        Me.panel3.Controls.Add(Me.Label9)
        Me.panel3.Controls.Add(Me.Label7)
        Me.panel3.Controls.Add(Me.Label16)
        Me.panel3.Controls.Add(Me.Label15)
        Me.panel3.Controls.Add(Me.Label6)
        Me.panel3.Controls.Add(Me.Label17)
        Me.panel3.Controls.Add(Me.Label8)
        Me.panel3.Controls.Add(Me.Label5)
        Me.panel3.Controls.Add(Me.label1)
        Me.panel3.Controls.Add(Me.Label14)
        Me.panel3.Controls.Add(Me.Label4)
        Me.panel3.Location = New System.Drawing.Point(6, 7)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(725, 409)
        Me.panel3.TabIndex = 0
        '
        'cboRegimen
        '
        Me.cboRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegimen.FormattingEnabled = True
        Me.cboRegimen.Location = New System.Drawing.Point(143, 339)
        Me.cboRegimen.Name = "cboRegimen"
        Me.cboRegimen.Size = New System.Drawing.Size(408, 21)
        Me.cboRegimen.TabIndex = 28
        '
        'txtLugarExpedicion
        '
        Me.txtLugarExpedicion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLugarExpedicion.Azul = False
        Me.txtLugarExpedicion.BackColor = System.Drawing.SystemColors.Control
        Me.txtLugarExpedicion.Bloqueado = False
        Me.txtLugarExpedicion.ButtonVisible = False
        Me.txtLugarExpedicion.Fecha = New Date(CType(0, Long))
        Me.txtLugarExpedicion.Hora = Nothing
        Me.txtLugarExpedicion.Location = New System.Drawing.Point(143, 311)
        Me.txtLugarExpedicion.MaxCaracteres = 5
        Me.txtLugarExpedicion.Name = "txtLugarExpedicion"
        Me.txtLugarExpedicion.Oracion = False
        Me.txtLugarExpedicion.Password = False
        Me.txtLugarExpedicion.PoderEscribir = True
        Me.txtLugarExpedicion.Rojo = False
        Me.txtLugarExpedicion.Size = New System.Drawing.Size(55, 20)
        Me.txtLugarExpedicion.TabIndex = 23
        Me.txtLugarExpedicion.Texto = ""
        Me.txtLugarExpedicion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtLugarExpedicion.Valor = 0.0R
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(17, 311)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(107, 13)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Lugar de Expedición:"
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.Azul = False
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.Bloqueado = False
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(143, 241)
        Me.txtReferencia.MaxCaracteres = 16
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.PoderEscribir = True
        Me.txtReferencia.Rojo = False
        Me.txtReferencia.Size = New System.Drawing.Size(176, 20)
        Me.txtReferencia.TabIndex = 21
        Me.txtReferencia.Texto = ""
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtReferencia.Valor = 0.0R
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
        Me.txtEstado.Location = New System.Drawing.Point(143, 214)
        Me.txtEstado.MaxCaracteres = 30
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Oracion = False
        Me.txtEstado.Password = False
        Me.txtEstado.PoderEscribir = True
        Me.txtEstado.Rojo = False
        Me.txtEstado.Size = New System.Drawing.Size(176, 20)
        Me.txtEstado.TabIndex = 19
        Me.txtEstado.Texto = ""
        Me.txtEstado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtEstado.Valor = 0.0R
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
        Me.txtLocalidad.Location = New System.Drawing.Point(143, 188)
        Me.txtLocalidad.MaxCaracteres = 60
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.Oracion = False
        Me.txtLocalidad.Password = False
        Me.txtLocalidad.PoderEscribir = True
        Me.txtLocalidad.Rojo = False
        Me.txtLocalidad.Size = New System.Drawing.Size(176, 20)
        Me.txtLocalidad.TabIndex = 17
        Me.txtLocalidad.Texto = ""
        Me.txtLocalidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtLocalidad.Valor = 0.0R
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
        Me.txtCP.Location = New System.Drawing.Point(377, 161)
        Me.txtCP.MaxCaracteres = 5
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Oracion = False
        Me.txtCP.Password = False
        Me.txtCP.PoderEscribir = True
        Me.txtCP.Rojo = False
        Me.txtCP.Size = New System.Drawing.Size(78, 20)
        Me.txtCP.TabIndex = 13
        Me.txtCP.Texto = ""
        Me.txtCP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCP.Valor = 0.0R
        '
        'txtMunicipio
        '
        Me.txtMunicipio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMunicipio.Azul = False
        Me.txtMunicipio.BackColor = System.Drawing.SystemColors.Control
        Me.txtMunicipio.Bloqueado = False
        Me.txtMunicipio.ButtonVisible = False
        Me.txtMunicipio.Fecha = New Date(CType(0, Long))
        Me.txtMunicipio.Hora = Nothing
        Me.txtMunicipio.Location = New System.Drawing.Point(540, 162)
        Me.txtMunicipio.MaxCaracteres = 60
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Oracion = False
        Me.txtMunicipio.Password = False
        Me.txtMunicipio.PoderEscribir = True
        Me.txtMunicipio.Rojo = False
        Me.txtMunicipio.Size = New System.Drawing.Size(176, 20)
        Me.txtMunicipio.TabIndex = 15
        Me.txtMunicipio.Texto = ""
        Me.txtMunicipio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtMunicipio.Valor = 0.0R
        '
        'txtColonia
        '
        Me.txtColonia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtColonia.Azul = False
        Me.txtColonia.BackColor = System.Drawing.SystemColors.Control
        Me.txtColonia.Bloqueado = False
        Me.txtColonia.ButtonVisible = False
        Me.txtColonia.Fecha = New Date(CType(0, Long))
        Me.txtColonia.Hora = Nothing
        Me.txtColonia.Location = New System.Drawing.Point(143, 162)
        Me.txtColonia.MaxCaracteres = 60
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Oracion = False
        Me.txtColonia.Password = False
        Me.txtColonia.PoderEscribir = True
        Me.txtColonia.Rojo = False
        Me.txtColonia.Size = New System.Drawing.Size(176, 20)
        Me.txtColonia.TabIndex = 11
        Me.txtColonia.Texto = ""
        Me.txtColonia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtColonia.Valor = 0.0R
        '
        'txtNoInterior
        '
        Me.txtNoInterior.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoInterior.Azul = False
        Me.txtNoInterior.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoInterior.Bloqueado = False
        Me.txtNoInterior.ButtonVisible = False
        Me.txtNoInterior.Fecha = New Date(CType(0, Long))
        Me.txtNoInterior.Hora = Nothing
        Me.txtNoInterior.Location = New System.Drawing.Point(402, 135)
        Me.txtNoInterior.MaxCaracteres = 10
        Me.txtNoInterior.Name = "txtNoInterior"
        Me.txtNoInterior.Oracion = False
        Me.txtNoInterior.Password = False
        Me.txtNoInterior.PoderEscribir = True
        Me.txtNoInterior.Rojo = False
        Me.txtNoInterior.Size = New System.Drawing.Size(132, 20)
        Me.txtNoInterior.TabIndex = 9
        Me.txtNoInterior.Texto = ""
        Me.txtNoInterior.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNoInterior.Valor = 0.0R
        '
        'txtNoExterior
        '
        Me.txtNoExterior.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoExterior.Azul = False
        Me.txtNoExterior.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoExterior.Bloqueado = False
        Me.txtNoExterior.ButtonVisible = False
        Me.txtNoExterior.Fecha = New Date(CType(0, Long))
        Me.txtNoExterior.Hora = Nothing
        Me.txtNoExterior.Location = New System.Drawing.Point(143, 135)
        Me.txtNoExterior.MaxCaracteres = 10
        Me.txtNoExterior.Name = "txtNoExterior"
        Me.txtNoExterior.Oracion = False
        Me.txtNoExterior.Password = False
        Me.txtNoExterior.PoderEscribir = True
        Me.txtNoExterior.Rojo = False
        Me.txtNoExterior.Size = New System.Drawing.Size(145, 20)
        Me.txtNoExterior.TabIndex = 7
        Me.txtNoExterior.Texto = ""
        Me.txtNoExterior.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNoExterior.Valor = 0.0R
        '
        'txtCalle
        '
        Me.txtCalle.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCalle.Azul = False
        Me.txtCalle.BackColor = System.Drawing.SystemColors.Control
        Me.txtCalle.Bloqueado = False
        Me.txtCalle.ButtonVisible = False
        Me.txtCalle.Fecha = New Date(CType(0, Long))
        Me.txtCalle.Hora = Nothing
        Me.txtCalle.Location = New System.Drawing.Point(143, 109)
        Me.txtCalle.MaxCaracteres = 60
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Oracion = False
        Me.txtCalle.Password = False
        Me.txtCalle.PoderEscribir = True
        Me.txtCalle.Rojo = False
        Me.txtCalle.Size = New System.Drawing.Size(363, 20)
        Me.txtCalle.TabIndex = 5
        Me.txtCalle.Texto = ""
        Me.txtCalle.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCalle.Valor = 0.0R
        '
        'txtRFC
        '
        Me.txtRFC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFC.Azul = False
        Me.txtRFC.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFC.Bloqueado = False
        Me.txtRFC.ButtonVisible = False
        Me.txtRFC.Fecha = New Date(CType(0, Long))
        Me.txtRFC.Hora = Nothing
        Me.txtRFC.Location = New System.Drawing.Point(555, 50)
        Me.txtRFC.MaxCaracteres = 16
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Oracion = False
        Me.txtRFC.Password = False
        Me.txtRFC.PoderEscribir = True
        Me.txtRFC.Rojo = False
        Me.txtRFC.Size = New System.Drawing.Size(140, 20)
        Me.txtRFC.TabIndex = 3
        Me.txtRFC.Texto = ""
        Me.txtRFC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtRFC.Valor = 0.0R
        '
        'txtNombreRazon
        '
        Me.txtNombreRazon.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreRazon.Azul = False
        Me.txtNombreRazon.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreRazon.Bloqueado = False
        Me.txtNombreRazon.ButtonVisible = False
        Me.txtNombreRazon.Fecha = New Date(CType(0, Long))
        Me.txtNombreRazon.Hora = Nothing
        Me.txtNombreRazon.Location = New System.Drawing.Point(143, 50)
        Me.txtNombreRazon.MaxCaracteres = 100
        Me.txtNombreRazon.Name = "txtNombreRazon"
        Me.txtNombreRazon.Oracion = False
        Me.txtNombreRazon.Password = False
        Me.txtNombreRazon.PoderEscribir = True
        Me.txtNombreRazon.Rojo = False
        Me.txtNombreRazon.Size = New System.Drawing.Size(363, 20)
        Me.txtNombreRazon.TabIndex = 1
        Me.txtNombreRazon.Texto = ""
        Me.txtNombreRazon.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNombreRazon.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 241)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "Referencia:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 214)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Estado:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Localidad:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(479, 162)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Municipio:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(341, 165)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "C.P.:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Colonia:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(325, 138)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "No. Interior:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "No. Exterior:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Calle:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(17, 339)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(82, 13)
        Me.label1.TabIndex = 24
        Me.label1.Text = "Régimen Fiscal:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(512, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "R.F.C:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nombre o Razón social:"
        '
        'tabPage3
        '
        Me.tabPage3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tabPage3.Controls.Add(Me.Panel1)
        Me.tabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.Size = New System.Drawing.Size(744, 454)
        Me.tabPage3.TabIndex = 2
        Me.tabPage3.Text = "Datos Emision"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.chkExpedicion)
        Me.Panel1.Controls.Add(Me.txtReferenciaEmision)
        Me.Panel1.Controls.Add(Me.txtEstadoEmision)
        Me.Panel1.Controls.Add(Me.txtLocalidadEmision)
        Me.Panel1.Controls.Add(Me.txtCPEmision)
        Me.Panel1.Controls.Add(Me.txtMunicipioEmision)
        Me.Panel1.Controls.Add(Me.txtColoniaEmision)
        Me.Panel1.Controls.Add(Me.txtNoInteriorEmision)
        Me.Panel1.Controls.Add(Me.txtNoExteriorEmision)
        Me.Panel1.Controls.Add(Me.txtCalleEmision)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Location = New System.Drawing.Point(10, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 409)
        Me.Panel1.TabIndex = 1
        '
        'chkExpedicion
        '
        Me.chkExpedicion.AutoSize = True
        Me.chkExpedicion.Location = New System.Drawing.Point(21, 64)
        Me.chkExpedicion.Name = "chkExpedicion"
        Me.chkExpedicion.Size = New System.Drawing.Size(155, 17)
        Me.chkExpedicion.TabIndex = 26
        Me.chkExpedicion.Text = "Incluir Datos de Expedición"
        Me.chkExpedicion.UseVisualStyleBackColor = True
        '
        'txtReferenciaEmision
        '
        Me.txtReferenciaEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferenciaEmision.Azul = False
        Me.txtReferenciaEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferenciaEmision.Bloqueado = False
        Me.txtReferenciaEmision.ButtonVisible = False
        Me.txtReferenciaEmision.Enabled = False
        Me.txtReferenciaEmision.Fecha = New Date(CType(0, Long))
        Me.txtReferenciaEmision.Hora = Nothing
        Me.txtReferenciaEmision.Location = New System.Drawing.Point(143, 241)
        Me.txtReferenciaEmision.MaxCaracteres = 16
        Me.txtReferenciaEmision.Name = "txtReferenciaEmision"
        Me.txtReferenciaEmision.Oracion = False
        Me.txtReferenciaEmision.Password = False
        Me.txtReferenciaEmision.PoderEscribir = True
        Me.txtReferenciaEmision.Rojo = False
        Me.txtReferenciaEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtReferenciaEmision.TabIndex = 44
        Me.txtReferenciaEmision.Texto = ""
        Me.txtReferenciaEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtReferenciaEmision.Valor = 0.0R
        '
        'txtEstadoEmision
        '
        Me.txtEstadoEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEstadoEmision.Azul = False
        Me.txtEstadoEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstadoEmision.Bloqueado = False
        Me.txtEstadoEmision.ButtonVisible = False
        Me.txtEstadoEmision.Enabled = False
        Me.txtEstadoEmision.Fecha = New Date(CType(0, Long))
        Me.txtEstadoEmision.Hora = Nothing
        Me.txtEstadoEmision.Location = New System.Drawing.Point(143, 214)
        Me.txtEstadoEmision.MaxCaracteres = 16
        Me.txtEstadoEmision.Name = "txtEstadoEmision"
        Me.txtEstadoEmision.Oracion = False
        Me.txtEstadoEmision.Password = False
        Me.txtEstadoEmision.PoderEscribir = True
        Me.txtEstadoEmision.Rojo = False
        Me.txtEstadoEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtEstadoEmision.TabIndex = 42
        Me.txtEstadoEmision.Texto = ""
        Me.txtEstadoEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtEstadoEmision.Valor = 0.0R
        '
        'txtLocalidadEmision
        '
        Me.txtLocalidadEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLocalidadEmision.Azul = False
        Me.txtLocalidadEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalidadEmision.Bloqueado = False
        Me.txtLocalidadEmision.ButtonVisible = False
        Me.txtLocalidadEmision.Enabled = False
        Me.txtLocalidadEmision.Fecha = New Date(CType(0, Long))
        Me.txtLocalidadEmision.Hora = Nothing
        Me.txtLocalidadEmision.Location = New System.Drawing.Point(143, 188)
        Me.txtLocalidadEmision.MaxCaracteres = 16
        Me.txtLocalidadEmision.Name = "txtLocalidadEmision"
        Me.txtLocalidadEmision.Oracion = False
        Me.txtLocalidadEmision.Password = False
        Me.txtLocalidadEmision.PoderEscribir = True
        Me.txtLocalidadEmision.Rojo = False
        Me.txtLocalidadEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtLocalidadEmision.TabIndex = 40
        Me.txtLocalidadEmision.Texto = ""
        Me.txtLocalidadEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtLocalidadEmision.Valor = 0.0R
        '
        'txtCPEmision
        '
        Me.txtCPEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCPEmision.Azul = False
        Me.txtCPEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtCPEmision.Bloqueado = False
        Me.txtCPEmision.ButtonVisible = False
        Me.txtCPEmision.Enabled = False
        Me.txtCPEmision.Fecha = New Date(CType(0, Long))
        Me.txtCPEmision.Hora = Nothing
        Me.txtCPEmision.Location = New System.Drawing.Point(377, 161)
        Me.txtCPEmision.MaxCaracteres = 16
        Me.txtCPEmision.Name = "txtCPEmision"
        Me.txtCPEmision.Oracion = False
        Me.txtCPEmision.Password = False
        Me.txtCPEmision.PoderEscribir = True
        Me.txtCPEmision.Rojo = False
        Me.txtCPEmision.Size = New System.Drawing.Size(78, 20)
        Me.txtCPEmision.TabIndex = 36
        Me.txtCPEmision.Texto = ""
        Me.txtCPEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCPEmision.Valor = 0.0R
        '
        'txtMunicipioEmision
        '
        Me.txtMunicipioEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMunicipioEmision.Azul = False
        Me.txtMunicipioEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtMunicipioEmision.Bloqueado = False
        Me.txtMunicipioEmision.ButtonVisible = False
        Me.txtMunicipioEmision.Enabled = False
        Me.txtMunicipioEmision.Fecha = New Date(CType(0, Long))
        Me.txtMunicipioEmision.Hora = Nothing
        Me.txtMunicipioEmision.Location = New System.Drawing.Point(540, 162)
        Me.txtMunicipioEmision.MaxCaracteres = 16
        Me.txtMunicipioEmision.Name = "txtMunicipioEmision"
        Me.txtMunicipioEmision.Oracion = False
        Me.txtMunicipioEmision.Password = False
        Me.txtMunicipioEmision.PoderEscribir = True
        Me.txtMunicipioEmision.Rojo = False
        Me.txtMunicipioEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtMunicipioEmision.TabIndex = 38
        Me.txtMunicipioEmision.Texto = ""
        Me.txtMunicipioEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtMunicipioEmision.Valor = 0.0R
        '
        'txtColoniaEmision
        '
        Me.txtColoniaEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtColoniaEmision.Azul = False
        Me.txtColoniaEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtColoniaEmision.Bloqueado = False
        Me.txtColoniaEmision.ButtonVisible = False
        Me.txtColoniaEmision.Enabled = False
        Me.txtColoniaEmision.Fecha = New Date(CType(0, Long))
        Me.txtColoniaEmision.Hora = Nothing
        Me.txtColoniaEmision.Location = New System.Drawing.Point(143, 162)
        Me.txtColoniaEmision.MaxCaracteres = 16
        Me.txtColoniaEmision.Name = "txtColoniaEmision"
        Me.txtColoniaEmision.Oracion = False
        Me.txtColoniaEmision.Password = False
        Me.txtColoniaEmision.PoderEscribir = True
        Me.txtColoniaEmision.Rojo = False
        Me.txtColoniaEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtColoniaEmision.TabIndex = 34
        Me.txtColoniaEmision.Texto = ""
        Me.txtColoniaEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtColoniaEmision.Valor = 0.0R
        '
        'txtNoInteriorEmision
        '
        Me.txtNoInteriorEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoInteriorEmision.Azul = False
        Me.txtNoInteriorEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoInteriorEmision.Bloqueado = False
        Me.txtNoInteriorEmision.ButtonVisible = False
        Me.txtNoInteriorEmision.Enabled = False
        Me.txtNoInteriorEmision.Fecha = New Date(CType(0, Long))
        Me.txtNoInteriorEmision.Hora = Nothing
        Me.txtNoInteriorEmision.Location = New System.Drawing.Point(402, 135)
        Me.txtNoInteriorEmision.MaxCaracteres = 16
        Me.txtNoInteriorEmision.Name = "txtNoInteriorEmision"
        Me.txtNoInteriorEmision.Oracion = False
        Me.txtNoInteriorEmision.Password = False
        Me.txtNoInteriorEmision.PoderEscribir = True
        Me.txtNoInteriorEmision.Rojo = False
        Me.txtNoInteriorEmision.Size = New System.Drawing.Size(178, 20)
        Me.txtNoInteriorEmision.TabIndex = 32
        Me.txtNoInteriorEmision.Texto = ""
        Me.txtNoInteriorEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNoInteriorEmision.Valor = 0.0R
        '
        'txtNoExteriorEmision
        '
        Me.txtNoExteriorEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoExteriorEmision.Azul = False
        Me.txtNoExteriorEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoExteriorEmision.Bloqueado = False
        Me.txtNoExteriorEmision.ButtonVisible = False
        Me.txtNoExteriorEmision.Enabled = False
        Me.txtNoExteriorEmision.Fecha = New Date(CType(0, Long))
        Me.txtNoExteriorEmision.Hora = Nothing
        Me.txtNoExteriorEmision.Location = New System.Drawing.Point(143, 135)
        Me.txtNoExteriorEmision.MaxCaracteres = 16
        Me.txtNoExteriorEmision.Name = "txtNoExteriorEmision"
        Me.txtNoExteriorEmision.Oracion = False
        Me.txtNoExteriorEmision.Password = False
        Me.txtNoExteriorEmision.PoderEscribir = True
        Me.txtNoExteriorEmision.Rojo = False
        Me.txtNoExteriorEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtNoExteriorEmision.TabIndex = 30
        Me.txtNoExteriorEmision.Texto = ""
        Me.txtNoExteriorEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNoExteriorEmision.Valor = 0.0R
        '
        'txtCalleEmision
        '
        Me.txtCalleEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCalleEmision.Azul = False
        Me.txtCalleEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtCalleEmision.Bloqueado = False
        Me.txtCalleEmision.ButtonVisible = False
        Me.txtCalleEmision.Enabled = False
        Me.txtCalleEmision.Fecha = New Date(CType(0, Long))
        Me.txtCalleEmision.Hora = Nothing
        Me.txtCalleEmision.Location = New System.Drawing.Point(143, 109)
        Me.txtCalleEmision.MaxCaracteres = 16
        Me.txtCalleEmision.Name = "txtCalleEmision"
        Me.txtCalleEmision.Oracion = False
        Me.txtCalleEmision.Password = False
        Me.txtCalleEmision.PoderEscribir = True
        Me.txtCalleEmision.Rojo = False
        Me.txtCalleEmision.Size = New System.Drawing.Size(363, 20)
        Me.txtCalleEmision.TabIndex = 28
        Me.txtCalleEmision.Texto = ""
        Me.txtCalleEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCalleEmision.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(17, 241)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Referencia:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(17, 214)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Estado:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(18, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Localidad:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(479, 162)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Municipio:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Location = New System.Drawing.Point(341, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "C.P.:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.Location = New System.Drawing.Point(17, 162)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 13)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "Colonia:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Enabled = False
        Me.Label19.Location = New System.Drawing.Point(325, 138)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 13)
        Me.Label19.TabIndex = 31
        Me.Label19.Text = "No. Interior:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Enabled = False
        Me.Label20.Location = New System.Drawing.Point(17, 138)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "No. Exterior:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Enabled = False
        Me.Label21.Location = New System.Drawing.Point(17, 109)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 13)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Calle:"
        '
        'tabPage5
        '
        Me.tabPage5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tabPage5.Controls.Add(Me.Panel2)
        Me.tabPage5.Location = New System.Drawing.Point(4, 22)
        Me.tabPage5.Name = "tabPage5"
        Me.tabPage5.Size = New System.Drawing.Size(744, 454)
        Me.tabPage5.TabIndex = 4
        Me.tabPage5.Text = "Certificado"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.radrenrero)
        Me.Panel2.Controls.Add(Me.radHotmail)
        Me.Panel2.Controls.Add(Me.radGmail)
        Me.Panel2.Controls.Add(Me.btnVerificar)
        Me.Panel2.Controls.Add(Me.groupGmail)
        Me.Panel2.Controls.Add(Me.chkGmail)
        Me.Panel2.Controls.Add(Me.txtClavePrivada)
        Me.Panel2.Controls.Add(Me.txtVigenciaFin)
        Me.Panel2.Controls.Add(Me.txtVigenciaIni)
        Me.Panel2.Controls.Add(Me.lblVencimiento)
        Me.Panel2.Controls.Add(Me.txtEmpresa)
        Me.Panel2.Controls.Add(Me.lblEmpresa)
        Me.Panel2.Controls.Add(Me.txtNumeroSerie)
        Me.Panel2.Controls.Add(Me.lblNumeroSerie)
        Me.Panel2.Controls.Add(Me.btnValidar)
        Me.Panel2.Controls.Add(Me.chkEmitir)
        Me.Panel2.Controls.Add(Me.pictureBox1)
        Me.Panel2.Controls.Add(Me.groupBox2)
        Me.Panel2.Controls.Add(Me.groupCFDI)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.btnLlave)
        Me.Panel2.Controls.Add(Me.txtLlave)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.btnCertificado)
        Me.Panel2.Controls.Add(Me.txtCertificado)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Location = New System.Drawing.Point(10, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(725, 432)
        Me.Panel2.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Red
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(26, 296)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(518, 13)
        Me.Label27.TabIndex = 92
        Me.Label27.Text = "Si es una unidad de red asegurate que tengas acceso a dicha unidad y que aparte puedas generar archivos"
        '
        'radrenrero
        '
        Me.radrenrero.AutoSize = True
        Me.radrenrero.Enabled = False
        Me.radrenrero.Location = New System.Drawing.Point(29, 400)
        Me.radrenrero.Name = "radrenrero"
        Me.radrenrero.Size = New System.Drawing.Size(154, 17)
        Me.radrenrero.TabIndex = 87
        Me.radrenrero.Text = "facturas@correo.example"
        Me.radrenrero.UseVisualStyleBackColor = True
        '
        'radHotmail
        '
        Me.radHotmail.AutoSize = True
        Me.radHotmail.Enabled = False
        Me.radHotmail.Location = New System.Drawing.Point(29, 383)
        Me.radHotmail.Name = "radHotmail"
        Me.radHotmail.Size = New System.Drawing.Size(109, 17)
        Me.radHotmail.TabIndex = 86
        Me.radHotmail.Text = "Enviar por hotmail"
        Me.radHotmail.UseVisualStyleBackColor = True
        '
        'radGmail
        '
        Me.radGmail.AutoSize = True
        Me.radGmail.Checked = True
        Me.radGmail.Enabled = False
        Me.radGmail.Location = New System.Drawing.Point(29, 367)
        Me.radGmail.Name = "radGmail"
        Me.radGmail.Size = New System.Drawing.Size(100, 17)
        Me.radGmail.TabIndex = 85
        Me.radGmail.TabStop = True
        Me.radGmail.Text = "Enviar por gmail"
        Me.radGmail.UseVisualStyleBackColor = True
        '
        'btnVerificar
        '
        Me.btnVerificar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVerificar.Location = New System.Drawing.Point(224, 157)
        Me.btnVerificar.Name = "btnVerificar"
        Me.btnVerificar.Size = New System.Drawing.Size(65, 23)
        Me.btnVerificar.TabIndex = 84
        Me.btnVerificar.Text = "Verificar"
        Me.btnVerificar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVerificar.UseVisualStyleBackColor = True
        '
        'groupGmail
        '
        Me.groupGmail.Controls.Add(Me.Label28)
        Me.groupGmail.Controls.Add(Me.lblRemitente)
        Me.groupGmail.Controls.Add(Me.txtRemitente)
        Me.groupGmail.Controls.Add(Me.lblContraseña)
        Me.groupGmail.Controls.Add(Me.txtContraseñaGmail)
        Me.groupGmail.Controls.Add(Me.lblCuenta)
        Me.groupGmail.Controls.Add(Me.txtCuentaGmail)
        Me.groupGmail.Location = New System.Drawing.Point(249, 338)
        Me.groupGmail.Name = "groupGmail"
        Me.groupGmail.Size = New System.Drawing.Size(473, 91)
        Me.groupGmail.TabIndex = 82
        Me.groupGmail.TabStop = False
        Me.groupGmail.Text = "Datos de la cuenta"
        Me.groupGmail.Visible = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Red
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(263, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(183, 66)
        Me.Label28.TabIndex = 96
        Me.Label28.Text = "Las cuentas de hotmail y de gmail puede que necesiten alguna configuración adicional para permitir el acceso por parte de terceros."
        '
        'lblRemitente
        '
        Me.lblRemitente.AutoSize = True
        Me.lblRemitente.Location = New System.Drawing.Point(19, 25)
        Me.lblRemitente.Name = "lblRemitente"
        Me.lblRemitente.Size = New System.Drawing.Size(55, 13)
        Me.lblRemitente.TabIndex = 90
        Me.lblRemitente.Text = "Remitente"
        '
        'txtRemitente
        '
        Me.txtRemitente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRemitente.Azul = False
        Me.txtRemitente.BackColor = System.Drawing.SystemColors.Control
        Me.txtRemitente.Bloqueado = False
        Me.txtRemitente.ButtonVisible = False
        Me.txtRemitente.Fecha = New Date(CType(0, Long))
        Me.txtRemitente.Hora = Nothing
        Me.txtRemitente.Location = New System.Drawing.Point(76, 22)
        Me.txtRemitente.MaxCaracteres = 80
        Me.txtRemitente.Name = "txtRemitente"
        Me.txtRemitente.Oracion = True
        Me.txtRemitente.Password = False
        Me.txtRemitente.PoderEscribir = True
        Me.txtRemitente.Rojo = False
        Me.txtRemitente.Size = New System.Drawing.Size(174, 20)
        Me.txtRemitente.TabIndex = 91
        Me.txtRemitente.Texto = ""
        Me.txtRemitente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtRemitente.Valor = 0.0R
        '
        'lblContraseña
        '
        Me.lblContraseña.AutoSize = True
        Me.lblContraseña.Location = New System.Drawing.Point(13, 72)
        Me.lblContraseña.Name = "lblContraseña"
        Me.lblContraseña.Size = New System.Drawing.Size(61, 13)
        Me.lblContraseña.TabIndex = 94
        Me.lblContraseña.Text = "Contraseña"
        '
        'txtContraseñaGmail
        '
        Me.txtContraseñaGmail.Location = New System.Drawing.Point(76, 69)
        Me.txtContraseñaGmail.Name = "txtContraseñaGmail"
        Me.txtContraseñaGmail.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtContraseñaGmail.Size = New System.Drawing.Size(174, 20)
        Me.txtContraseñaGmail.TabIndex = 95
        '
        'lblCuenta
        '
        Me.lblCuenta.AutoSize = True
        Me.lblCuenta.Location = New System.Drawing.Point(33, 49)
        Me.lblCuenta.Name = "lblCuenta"
        Me.lblCuenta.Size = New System.Drawing.Size(41, 13)
        Me.lblCuenta.TabIndex = 92
        Me.lblCuenta.Text = "Cuenta"
        '
        'txtCuentaGmail
        '
        Me.txtCuentaGmail.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCuentaGmail.Azul = False
        Me.txtCuentaGmail.BackColor = System.Drawing.SystemColors.Control
        Me.txtCuentaGmail.Bloqueado = False
        Me.txtCuentaGmail.ButtonVisible = False
        Me.txtCuentaGmail.Fecha = New Date(CType(0, Long))
        Me.txtCuentaGmail.Hora = Nothing
        Me.txtCuentaGmail.Location = New System.Drawing.Point(76, 46)
        Me.txtCuentaGmail.MaxCaracteres = 80
        Me.txtCuentaGmail.Name = "txtCuentaGmail"
        Me.txtCuentaGmail.Oracion = True
        Me.txtCuentaGmail.Password = False
        Me.txtCuentaGmail.PoderEscribir = True
        Me.txtCuentaGmail.Rojo = False
        Me.txtCuentaGmail.Size = New System.Drawing.Size(174, 20)
        Me.txtCuentaGmail.TabIndex = 93
        Me.txtCuentaGmail.Texto = ""
        Me.txtCuentaGmail.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCuentaGmail.Valor = 0.0R
        '
        'chkGmail
        '
        Me.chkGmail.AutoSize = True
        Me.chkGmail.Location = New System.Drawing.Point(29, 348)
        Me.chkGmail.Name = "chkGmail"
        Me.chkGmail.Size = New System.Drawing.Size(203, 17)
        Me.chkGmail.TabIndex = 80
        Me.chkGmail.Text = "Enviar por correo los CFDI generados"
        Me.chkGmail.UseVisualStyleBackColor = True
        '
        'txtClavePrivada
        '
        Me.txtClavePrivada.Location = New System.Drawing.Point(114, 158)
        Me.txtClavePrivada.Name = "txtClavePrivada"
        Me.txtClavePrivada.Size = New System.Drawing.Size(100, 20)
        Me.txtClavePrivada.TabIndex = 61
        '
        'txtVigenciaFin
        '
        Me.txtVigenciaFin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVigenciaFin.Location = New System.Drawing.Point(310, 92)
        Me.txtVigenciaFin.Name = "txtVigenciaFin"
        Me.txtVigenciaFin.Size = New System.Drawing.Size(190, 20)
        Me.txtVigenciaFin.TabIndex = 56
        '
        'txtVigenciaIni
        '
        Me.txtVigenciaIni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVigenciaIni.Location = New System.Drawing.Point(114, 92)
        Me.txtVigenciaIni.Name = "txtVigenciaIni"
        Me.txtVigenciaIni.Size = New System.Drawing.Size(190, 20)
        Me.txtVigenciaIni.TabIndex = 55
        '
        'lblVencimiento
        '
        Me.lblVencimiento.AutoSize = True
        Me.lblVencimiento.Location = New System.Drawing.Point(56, 93)
        Me.lblVencimiento.Name = "lblVencimiento"
        Me.lblVencimiento.Size = New System.Drawing.Size(51, 13)
        Me.lblVencimiento.TabIndex = 54
        Me.lblVencimiento.Text = "Vigencia:"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmpresa.Location = New System.Drawing.Point(341, 66)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(313, 20)
        Me.txtEmpresa.TabIndex = 53
        Me.txtEmpresa.Visible = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(284, 69)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(51, 13)
        Me.lblEmpresa.TabIndex = 52
        Me.lblEmpresa.Text = "Empresa:"
        Me.lblEmpresa.Visible = False
        '
        'txtNumeroSerie
        '
        Me.txtNumeroSerie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumeroSerie.Location = New System.Drawing.Point(113, 66)
        Me.txtNumeroSerie.Name = "txtNumeroSerie"
        Me.txtNumeroSerie.Size = New System.Drawing.Size(149, 20)
        Me.txtNumeroSerie.TabIndex = 51
        '
        'lblNumeroSerie
        '
        Me.lblNumeroSerie.AutoSize = True
        Me.lblNumeroSerie.Location = New System.Drawing.Point(53, 70)
        Me.lblNumeroSerie.Name = "lblNumeroSerie"
        Me.lblNumeroSerie.Size = New System.Drawing.Size(54, 13)
        Me.lblNumeroSerie.TabIndex = 50
        Me.lblNumeroSerie.Text = "No. Serie:"
        '
        'btnValidar
        '
        Me.btnValidar.Image = My.Resources.Resources._1369591831_tick_circle_frame
        Me.btnValidar.Location = New System.Drawing.Point(626, 40)
        Me.btnValidar.Name = "btnValidar"
        Me.btnValidar.Size = New System.Drawing.Size(28, 23)
        Me.btnValidar.TabIndex = 49
        Me.btnValidar.UseVisualStyleBackColor = True
        '
        'chkEmitir
        '
        Me.chkEmitir.AutoSize = True
        Me.chkEmitir.Location = New System.Drawing.Point(113, 18)
        Me.chkEmitir.Name = "chkEmitir"
        Me.chkEmitir.Size = New System.Drawing.Size(206, 17)
        Me.chkEmitir.TabIndex = 45
        Me.chkEmitir.Text = "Emitir Comprobantes Fiscales Digitales"
        Me.chkEmitir.UseVisualStyleBackColor = True
        Me.chkEmitir.Visible = False
        '
        'pictureBox1
        '
        Me.pictureBox1.ErrorImage = CType(resources.GetObject("pictureBox1.ErrorImage"), System.Drawing.Image)
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.InitialImage = CType(resources.GetObject("pictureBox1.InitialImage"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(224, 186)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(141, 50)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox1.TabIndex = 78
        Me.pictureBox1.TabStop = False
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.txtRutaXML)
        Me.groupBox2.Controls.Add(Me.cmdXML)
        Me.groupBox2.Location = New System.Drawing.Point(15, 255)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(680, 45)
        Me.groupBox2.TabIndex = 69
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Ruta donde se generarán los archivos XML y PDF"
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
        Me.txtRutaXML.Size = New System.Drawing.Size(637, 20)
        Me.txtRutaXML.TabIndex = 70
        Me.txtRutaXML.Texto = ""
        Me.txtRutaXML.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtRutaXML.Valor = 0.0R
        '
        'cmdXML
        '
        Me.cmdXML.Location = New System.Drawing.Point(649, 13)
        Me.cmdXML.Name = "cmdXML"
        Me.cmdXML.Size = New System.Drawing.Size(21, 23)
        Me.cmdXML.TabIndex = 71
        Me.cmdXML.Text = "..."
        Me.cmdXML.UseVisualStyleBackColor = True
        '
        'groupCFDI
        '
        Me.groupCFDI.Controls.Add(Me.txtUsuario)
        Me.groupCFDI.Controls.Add(Me.Label25)
        Me.groupCFDI.Controls.Add(Me.txtContraseña)
        Me.groupCFDI.Controls.Add(Me.Label26)
        Me.groupCFDI.Location = New System.Drawing.Point(371, 174)
        Me.groupCFDI.Name = "groupCFDI"
        Me.groupCFDI.Size = New System.Drawing.Size(333, 78)
        Me.groupCFDI.TabIndex = 64
        Me.groupCFDI.TabStop = False
        Me.groupCFDI.Text = "Configuración de Acceso al Timbrado"
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(79, 19)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(248, 20)
        Me.txtUsuario.TabIndex = 66
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(7, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(66, 13)
        Me.Label25.TabIndex = 67
        Me.Label25.Text = "Constraseña"
        '
        'txtContraseña
        '
        Me.txtContraseña.Location = New System.Drawing.Point(79, 45)
        Me.txtContraseña.Name = "txtContraseña"
        Me.txtContraseña.Size = New System.Drawing.Size(248, 20)
        Me.txtContraseña.TabIndex = 68
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(30, 22)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Usuario"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(46, 160)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 13)
        Me.Label23.TabIndex = 60
        Me.Label23.Text = "Contraseña"
        '
        'btnLlave
        '
        Me.btnLlave.Location = New System.Drawing.Point(599, 131)
        Me.btnLlave.Name = "btnLlave"
        Me.btnLlave.Size = New System.Drawing.Size(21, 20)
        Me.btnLlave.TabIndex = 59
        Me.btnLlave.Text = "..."
        Me.btnLlave.UseVisualStyleBackColor = True
        '
        'txtLlave
        '
        Me.txtLlave.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLlave.Azul = False
        Me.txtLlave.BackColor = System.Drawing.SystemColors.Control
        Me.txtLlave.Bloqueado = False
        Me.txtLlave.ButtonVisible = False
        Me.txtLlave.Fecha = New Date(CType(0, Long))
        Me.txtLlave.Hora = Nothing
        Me.txtLlave.Location = New System.Drawing.Point(113, 131)
        Me.txtLlave.MaxCaracteres = 0
        Me.txtLlave.Name = "txtLlave"
        Me.txtLlave.Oracion = False
        Me.txtLlave.Password = False
        Me.txtLlave.PoderEscribir = True
        Me.txtLlave.Rojo = False
        Me.txtLlave.Size = New System.Drawing.Size(486, 20)
        Me.txtLlave.TabIndex = 58
        Me.txtLlave.Texto = ""
        Me.txtLlave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtLlave.Valor = 0.0R
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(35, 134)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 13)
        Me.Label22.TabIndex = 57
        Me.Label22.Text = "Llave Privada"
        '
        'btnCertificado
        '
        Me.btnCertificado.Location = New System.Drawing.Point(599, 41)
        Me.btnCertificado.Name = "btnCertificado"
        Me.btnCertificado.Size = New System.Drawing.Size(21, 20)
        Me.btnCertificado.TabIndex = 48
        Me.btnCertificado.Text = "..."
        Me.btnCertificado.UseVisualStyleBackColor = True
        '
        'txtCertificado
        '
        Me.txtCertificado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCertificado.Azul = False
        Me.txtCertificado.BackColor = System.Drawing.SystemColors.Control
        Me.txtCertificado.Bloqueado = False
        Me.txtCertificado.ButtonVisible = False
        Me.txtCertificado.Fecha = New Date(CType(0, Long))
        Me.txtCertificado.Hora = Nothing
        Me.txtCertificado.Location = New System.Drawing.Point(113, 41)
        Me.txtCertificado.MaxCaracteres = 0
        Me.txtCertificado.Name = "txtCertificado"
        Me.txtCertificado.Oracion = False
        Me.txtCertificado.Password = False
        Me.txtCertificado.PoderEscribir = True
        Me.txtCertificado.Rojo = False
        Me.txtCertificado.Size = New System.Drawing.Size(486, 20)
        Me.txtCertificado.TabIndex = 47
        Me.txtCertificado.Texto = ""
        Me.txtCertificado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCertificado.Valor = 0.0R
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(50, 45)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 46
        Me.Label30.Text = "Certificado"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnActivar)
        Me.Panel4.Controls.Add(Me.btnSiguiente)
        Me.Panel4.Controls.Add(Me.btnAceptar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 498)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(762, 24)
        Me.Panel4.TabIndex = 66
        '
        'btnActivar
        '
        Me.btnActivar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnActivar.Image = My.Resources.Resources.key
        Me.btnActivar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActivar.Location = New System.Drawing.Point(399, 0)
        Me.btnActivar.Name = "btnActivar"
        Me.btnActivar.Size = New System.Drawing.Size(72, 24)
        Me.btnActivar.TabIndex = 78
        Me.btnActivar.Text = "Acti&var"
        Me.btnActivar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnActivar.UseVisualStyleBackColor = True
        '
        'btnSiguiente
        '
        Me.btnSiguiente.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSiguiente.Image = My.Resources.Resources.arrow_skip_right
        Me.btnSiguiente.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSiguiente.Location = New System.Drawing.Point(471, 0)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Size = New System.Drawing.Size(97, 24)
        Me.btnSiguiente.TabIndex = 77
        Me.btnSiguiente.Text = "&Siguiente"
        Me.btnSiguiente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSiguiente.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(568, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 75
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(665, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 76
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmGenerales33
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 522)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.tabControl1)
        Me.Name = "frmGenerales33"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración general CFDI 3.3/4.0"
        Me.tabControl1.ResumeLayout(False)
        Me.tabPage1.ResumeLayout(False)
        Me.panel3.ResumeLayout(False)
        Me.panel3.PerformLayout()
        Me.tabPage3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabPage5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.groupGmail.ResumeLayout(False)
        Me.groupGmail.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox2.ResumeLayout(False)
        Me.groupCFDI.ResumeLayout(False)
        Me.groupCFDI.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tabControl1 As System.Windows.Forms.TabControl
    Private WithEvents tabPage1 As System.Windows.Forms.TabPage
    Private WithEvents panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents tabPage3 As System.Windows.Forms.TabPage
    Private WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents txtMunicipio As ClassLibrary1.UserControl1
    Friend WithEvents txtColonia As ClassLibrary1.UserControl1
    Friend WithEvents txtNoInterior As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExterior As ClassLibrary1.UserControl1
    Friend WithEvents txtCalle As ClassLibrary1.UserControl1
    Friend WithEvents txtRFC As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreRazon As ClassLibrary1.UserControl1
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtReferenciaEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtEstadoEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidadEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtCPEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtMunicipioEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtColoniaEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtNoInteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtCalleEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnCertificado As System.Windows.Forms.Button
    Friend WithEvents txtCertificado As ClassLibrary1.UserControl1
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnLlave As System.Windows.Forms.Button
    Friend WithEvents txtLlave As ClassLibrary1.UserControl1
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents chkExpedicion As System.Windows.Forms.CheckBox
    Friend WithEvents txtLugarExpedicion As ClassLibrary1.UserControl1
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents cmdXML As System.Windows.Forms.Button
    Private WithEvents groupCFDI As System.Windows.Forms.GroupBox
    Private WithEvents txtUsuario As System.Windows.Forms.TextBox
    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents txtContraseña As System.Windows.Forms.TextBox
    Private WithEvents Label26 As System.Windows.Forms.Label
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtRutaXML As ClassLibrary1.UserControl1
    Friend WithEvents chkEmitir As System.Windows.Forms.CheckBox
    Friend WithEvents btnValidar As System.Windows.Forms.Button
    Private WithEvents txtVigenciaIni As System.Windows.Forms.TextBox
    Private WithEvents lblVencimiento As System.Windows.Forms.Label
    Private WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Private WithEvents lblEmpresa As System.Windows.Forms.Label
    Private WithEvents txtNumeroSerie As System.Windows.Forms.TextBox
    Private WithEvents lblNumeroSerie As System.Windows.Forms.Label
    Private WithEvents txtVigenciaFin As System.Windows.Forms.TextBox
    Friend WithEvents txtClavePrivada As System.Windows.Forms.TextBox
    Friend WithEvents btnSiguiente As System.Windows.Forms.Button
    Friend WithEvents groupGmail As System.Windows.Forms.GroupBox
    Friend WithEvents lblContraseña As System.Windows.Forms.Label
    Private WithEvents txtContraseñaGmail As System.Windows.Forms.TextBox
    Friend WithEvents lblCuenta As System.Windows.Forms.Label
    Friend WithEvents txtCuentaGmail As ClassLibrary1.UserControl1
    Friend WithEvents chkGmail As System.Windows.Forms.CheckBox
    Friend WithEvents btnVerificar As System.Windows.Forms.Button
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents lblRemitente As System.Windows.Forms.Label
    Friend WithEvents txtRemitente As ClassLibrary1.UserControl1
    Friend WithEvents radHotmail As System.Windows.Forms.RadioButton
    Friend WithEvents radGmail As System.Windows.Forms.RadioButton
    Friend WithEvents btnActivar As System.Windows.Forms.Button
    Friend WithEvents radrenrero As System.Windows.Forms.RadioButton
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
End Class
