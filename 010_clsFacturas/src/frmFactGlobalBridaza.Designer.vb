<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFactGlobalBridaza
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
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblCuantos = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnDia = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkPagadas = New System.Windows.Forms.CheckBox()
        Me.chkActivas = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtBonift16 = New ClassLibrary1.UserControl1()
        Me.txtBonifT0 = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtDesctoT16 = New ClassLibrary1.UserControl1()
        Me.txtDesctoT0 = New ClassLibrary1.UserControl1()
        Me.txtFechaFactIni = New ClassLibrary1.UserControl1()
        Me.txtSubTotalT16 = New ClassLibrary1.UserControl1()
        Me.txtSubTotalT0 = New ClassLibrary1.UserControl1()
        Me.txtFechaFactFin = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(48, 508)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 242
        Me.Label11.Text = "Bonif T16"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(54, 482)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 240
        Me.Label12.Text = "Bonif T0"
        Me.Label12.Visible = False
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Location = New System.Drawing.Point(719, 79)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(13, 13)
        Me.lblCuantos.TabIndex = 239
        Me.lblCuantos.Text = "0"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(109, 395)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(623, 22)
        Me.txtObservaciones.TabIndex = 226
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 399)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 225
        Me.Label10.Text = "Observaciones"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(124, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 212
        Me.Label9.Text = "Usuario"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(581, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 216
        Me.Label13.Text = "Serie"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(654, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 218
        Me.Label7.Text = "Folio"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(595, 533)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 237
        Me.Label6.Text = "Total"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label5.Location = New System.Drawing.Point(607, 505)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 13)
        Me.Label5.TabIndex = 235
        Me.Label5.Text = "IVA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(38, 456)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 233
        Me.Label3.Text = "Descto T16"
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(44, 430)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 231
        Me.Label2.Text = "Descto T0"
        Me.Label2.Visible = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(12, 95)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(720, 294)
        Me.Grid.TabIndex = 224
        Me.Grid.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(22, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Periodo"
        '
        'btnDia
        '
        Me.btnDia.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnDia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDia.Location = New System.Drawing.Point(252, 56)
        Me.btnDia.Name = "btnDia"
        Me.btnDia.Size = New System.Drawing.Size(75, 23)
        Me.btnDia.TabIndex = 3
        Me.btnDia.Text = "Mostrar"
        Me.btnDia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDia.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label8.Location = New System.Drawing.Point(572, 426)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 227
        Me.Label8.Text = "SubtotalT0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(566, 452)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 229
        Me.Label1.Text = "SubtotalT16"
        '
        'chkPagadas
        '
        Me.chkPagadas.AutoSize = True
        Me.chkPagadas.Enabled = False
        Me.chkPagadas.Location = New System.Drawing.Point(251, 33)
        Me.chkPagadas.Name = "chkPagadas"
        Me.chkPagadas.Size = New System.Drawing.Size(68, 17)
        Me.chkPagadas.TabIndex = 215
        Me.chkPagadas.Text = "Pagadas"
        Me.chkPagadas.UseVisualStyleBackColor = True
        '
        'chkActivas
        '
        Me.chkActivas.AutoSize = True
        Me.chkActivas.Enabled = False
        Me.chkActivas.Location = New System.Drawing.Point(252, 10)
        Me.chkActivas.Name = "chkActivas"
        Me.chkActivas.Size = New System.Drawing.Size(61, 17)
        Me.chkActivas.TabIndex = 214
        Me.chkActivas.Text = "Activas"
        Me.chkActivas.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(600, 478)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 246
        Me.Label4.Text = "IEPS"
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(647, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(550, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 29
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.file_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(453, 0)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
        Me.btnCFDI.TabIndex = 30
        Me.btnCFDI.Text = "&Emitir CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCFDI)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 555)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 24)
        Me.Panel1.TabIndex = 245
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(0, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 32
        Me.btnExpExcel.Text = "&Prefactura"
        Me.btnExpExcel.UseVisualStyleBackColor = True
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
        Me.txtIEPS.Location = New System.Drawing.Point(632, 474)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = False
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 247
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtIEPS.Valor = 0.0R
        '
        'txtBonift16
        '
        Me.txtBonift16.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtBonift16.Azul = False
        Me.txtBonift16.BackColor = System.Drawing.SystemColors.Control
        Me.txtBonift16.Bloqueado = False
        Me.txtBonift16.ButtonVisible = False
        Me.txtBonift16.Enabled = False
        Me.txtBonift16.Fecha = New Date(CType(0, Long))
        Me.txtBonift16.Hora = Nothing
        Me.txtBonift16.Location = New System.Drawing.Point(109, 504)
        Me.txtBonift16.MaxCaracteres = 16
        Me.txtBonift16.Name = "txtBonift16"
        Me.txtBonift16.Oracion = False
        Me.txtBonift16.Password = False
        Me.txtBonift16.PoderEscribir = True
        Me.txtBonift16.Rojo = False
        Me.txtBonift16.Size = New System.Drawing.Size(100, 20)
        Me.txtBonift16.TabIndex = 243
        Me.txtBonift16.Texto = Nothing
        Me.txtBonift16.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtBonift16.Valor = 0.0R
        Me.txtBonift16.Visible = False
        '
        'txtBonifT0
        '
        Me.txtBonifT0.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtBonifT0.Azul = False
        Me.txtBonifT0.BackColor = System.Drawing.SystemColors.Control
        Me.txtBonifT0.Bloqueado = False
        Me.txtBonifT0.ButtonVisible = False
        Me.txtBonifT0.Enabled = False
        Me.txtBonifT0.Fecha = New Date(CType(0, Long))
        Me.txtBonifT0.Hora = Nothing
        Me.txtBonifT0.Location = New System.Drawing.Point(109, 478)
        Me.txtBonifT0.MaxCaracteres = 16
        Me.txtBonifT0.Name = "txtBonifT0"
        Me.txtBonifT0.Oracion = False
        Me.txtBonifT0.Password = False
        Me.txtBonifT0.PoderEscribir = True
        Me.txtBonifT0.Rojo = False
        Me.txtBonifT0.Size = New System.Drawing.Size(100, 20)
        Me.txtBonifT0.TabIndex = 241
        Me.txtBonifT0.Texto = Nothing
        Me.txtBonifT0.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtBonifT0.Valor = 0.0R
        Me.txtBonifT0.Visible = False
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
        Me.txtUsuario.Location = New System.Drawing.Point(173, 12)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(57, 20)
        Me.txtUsuario.TabIndex = 213
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0.0R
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
        Me.txtSerie.Location = New System.Drawing.Point(618, 7)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 217
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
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
        Me.txtFolio.Location = New System.Drawing.Point(689, 7)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 219
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtFolio.Valor = 0.0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = True
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(632, 529)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = False
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 238
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtTotal.Valor = 0.0R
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
        Me.txtIVA.Location = New System.Drawing.Point(632, 501)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = False
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 236
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtIVA.Valor = 0.0R
        '
        'txtDesctoT16
        '
        Me.txtDesctoT16.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoT16.Azul = False
        Me.txtDesctoT16.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoT16.Bloqueado = False
        Me.txtDesctoT16.ButtonVisible = False
        Me.txtDesctoT16.Enabled = False
        Me.txtDesctoT16.Fecha = New Date(CType(0, Long))
        Me.txtDesctoT16.Hora = Nothing
        Me.txtDesctoT16.Location = New System.Drawing.Point(109, 452)
        Me.txtDesctoT16.MaxCaracteres = 16
        Me.txtDesctoT16.Name = "txtDesctoT16"
        Me.txtDesctoT16.Oracion = False
        Me.txtDesctoT16.Password = False
        Me.txtDesctoT16.PoderEscribir = True
        Me.txtDesctoT16.Rojo = False
        Me.txtDesctoT16.Size = New System.Drawing.Size(100, 20)
        Me.txtDesctoT16.TabIndex = 234
        Me.txtDesctoT16.Texto = Nothing
        Me.txtDesctoT16.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtDesctoT16.Valor = 0.0R
        Me.txtDesctoT16.Visible = False
        '
        'txtDesctoT0
        '
        Me.txtDesctoT0.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoT0.Azul = False
        Me.txtDesctoT0.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoT0.Bloqueado = False
        Me.txtDesctoT0.ButtonVisible = False
        Me.txtDesctoT0.Enabled = False
        Me.txtDesctoT0.Fecha = New Date(CType(0, Long))
        Me.txtDesctoT0.Hora = Nothing
        Me.txtDesctoT0.Location = New System.Drawing.Point(109, 426)
        Me.txtDesctoT0.MaxCaracteres = 16
        Me.txtDesctoT0.Name = "txtDesctoT0"
        Me.txtDesctoT0.Oracion = False
        Me.txtDesctoT0.Password = False
        Me.txtDesctoT0.PoderEscribir = True
        Me.txtDesctoT0.Rojo = False
        Me.txtDesctoT0.Size = New System.Drawing.Size(100, 20)
        Me.txtDesctoT0.TabIndex = 232
        Me.txtDesctoT0.Texto = Nothing
        Me.txtDesctoT0.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtDesctoT0.Valor = 0.0R
        Me.txtDesctoT0.Visible = False
        '
        'txtFechaFactIni
        '
        Me.txtFechaFactIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactIni.Azul = False
        Me.txtFechaFactIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactIni.Bloqueado = False
        Me.txtFechaFactIni.ButtonVisible = True
        Me.txtFechaFactIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactIni.Hora = Nothing
        Me.txtFechaFactIni.Location = New System.Drawing.Point(25, 58)
        Me.txtFechaFactIni.MaxCaracteres = 16
        Me.txtFechaFactIni.Name = "txtFechaFactIni"
        Me.txtFechaFactIni.Oracion = False
        Me.txtFechaFactIni.Password = False
        Me.txtFechaFactIni.PoderEscribir = True
        Me.txtFechaFactIni.Rojo = False
        Me.txtFechaFactIni.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactIni.TabIndex = 1
        Me.txtFechaFactIni.Texto = Nothing
        Me.txtFechaFactIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactIni.Valor = 0.0R
        '
        'txtSubTotalT16
        '
        Me.txtSubTotalT16.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotalT16.Azul = False
        Me.txtSubTotalT16.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotalT16.Bloqueado = False
        Me.txtSubTotalT16.ButtonVisible = False
        Me.txtSubTotalT16.Enabled = False
        Me.txtSubTotalT16.Fecha = New Date(CType(0, Long))
        Me.txtSubTotalT16.Hora = Nothing
        Me.txtSubTotalT16.Location = New System.Drawing.Point(632, 448)
        Me.txtSubTotalT16.MaxCaracteres = 16
        Me.txtSubTotalT16.Name = "txtSubTotalT16"
        Me.txtSubTotalT16.Oracion = False
        Me.txtSubTotalT16.Password = False
        Me.txtSubTotalT16.PoderEscribir = False
        Me.txtSubTotalT16.Rojo = False
        Me.txtSubTotalT16.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotalT16.TabIndex = 230
        Me.txtSubTotalT16.Texto = Nothing
        Me.txtSubTotalT16.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtSubTotalT16.Valor = 0.0R
        '
        'txtSubTotalT0
        '
        Me.txtSubTotalT0.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotalT0.Azul = False
        Me.txtSubTotalT0.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotalT0.Bloqueado = False
        Me.txtSubTotalT0.ButtonVisible = False
        Me.txtSubTotalT0.Enabled = False
        Me.txtSubTotalT0.Fecha = New Date(CType(0, Long))
        Me.txtSubTotalT0.Hora = Nothing
        Me.txtSubTotalT0.Location = New System.Drawing.Point(632, 422)
        Me.txtSubTotalT0.MaxCaracteres = 16
        Me.txtSubTotalT0.Name = "txtSubTotalT0"
        Me.txtSubTotalT0.Oracion = False
        Me.txtSubTotalT0.Password = False
        Me.txtSubTotalT0.PoderEscribir = False
        Me.txtSubTotalT0.Rojo = False
        Me.txtSubTotalT0.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotalT0.TabIndex = 228
        Me.txtSubTotalT0.Texto = Nothing
        Me.txtSubTotalT0.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Currency
        Me.txtSubTotalT0.Valor = 0.0R
        '
        'txtFechaFactFin
        '
        Me.txtFechaFactFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactFin.Azul = False
        Me.txtFechaFactFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactFin.Bloqueado = False
        Me.txtFechaFactFin.ButtonVisible = True
        Me.txtFechaFactFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactFin.Hora = Nothing
        Me.txtFechaFactFin.Location = New System.Drawing.Point(135, 58)
        Me.txtFechaFactFin.MaxCaracteres = 16
        Me.txtFechaFactFin.Name = "txtFechaFactFin"
        Me.txtFechaFactFin.Oracion = False
        Me.txtFechaFactFin.Password = False
        Me.txtFechaFactFin.PoderEscribir = True
        Me.txtFechaFactFin.Rojo = False
        Me.txtFechaFactFin.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactFin.TabIndex = 2
        Me.txtFechaFactFin.Texto = Nothing
        Me.txtFechaFactFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactFin.Valor = 0.0R
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 248
        Me.Label14.Text = "Fact Global 19"
        '
        'frmFactGlobalBridaza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 579)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtBonift16)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtBonifT0)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblCuantos)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDesctoT16)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDesctoT0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtFechaFactIni)
        Me.Controls.Add(Me.btnDia)
        Me.Controls.Add(Me.txtSubTotalT16)
        Me.Controls.Add(Me.txtSubTotalT0)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkPagadas)
        Me.Controls.Add(Me.chkActivas)
        Me.Controls.Add(Me.txtFechaFactFin)
        Me.KeyPreview = True
        Me.Name = "frmFactGlobalBridaza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Factura global"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBonift16 As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtBonifT0 As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDesctoT16 As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesctoT0 As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactIni As ClassLibrary1.UserControl1
    Friend WithEvents btnDia As System.Windows.Forms.Button
    Friend WithEvents txtSubTotalT16 As ClassLibrary1.UserControl1
    Friend WithEvents txtSubTotalT0 As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPagadas As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivas As System.Windows.Forms.CheckBox
    Friend WithEvents txtFechaFactFin As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCFDI As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
