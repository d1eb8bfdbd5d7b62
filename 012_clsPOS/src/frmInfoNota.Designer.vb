<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoNota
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfoNota))
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtFolio = New ClassLibrary1.UserControl1
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtCliente = New ClassLibrary1.UserControl1
        Me.txtSaldo = New ClassLibrary1.UserControl1
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtArticulos = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPartidas = New ClassLibrary1.UserControl1
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSaldo = New System.Windows.Forms.Label
        Me.txtNombreCliente = New ClassLibrary1.UserControl1
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtObservaciones = New ClassLibrary1.UserControl1
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cboConcepto = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDevoluciones = New ClassLibrary1.UserControl1
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnImprimeComprobante = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSaldoPendiente = New ClassLibrary1.UserControl1
        Me.txtAbono = New ClassLibrary1.UserControl1
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GridDetalle = New System.Windows.Forms.DataGridView
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gridAbonos = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.GridDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.gridAbonos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(688, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 124
        Me.Label13.Text = "Folio"
        Me.Label13.Visible = False
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(723, 12)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Size = New System.Drawing.Size(46, 20)
        Me.txtFolio.TabIndex = 125
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TTexto
        Me.txtFolio.Valor = 0
        Me.txtFolio.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 13)
        Me.Label12.TabIndex = 120
        Me.Label12.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Enabled = False
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(65, 12)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Size = New System.Drawing.Size(81, 20)
        Me.txtCliente.TabIndex = 121
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TTexto
        Me.txtCliente.Valor = 0
        '
        'txtSaldo
        '
        Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldo.Bloqueado = False
        Me.txtSaldo.ButtonVisible = False
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Fecha = New Date(CType(0, Long))
        Me.txtSaldo.Hora = Nothing
        Me.txtSaldo.Location = New System.Drawing.Point(351, 39)
        Me.txtSaldo.MaxCaracteres = 16
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Size = New System.Drawing.Size(96, 20)
        Me.txtSaldo.TabIndex = 115
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        Me.txtSaldo.Valor = 0
        Me.txtSaldo.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(471, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "Saldo"
        '
        'txtArticulos
        '
        Me.txtArticulos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArticulos.BackColor = System.Drawing.Color.DarkGray
        Me.txtArticulos.Bloqueado = False
        Me.txtArticulos.ButtonVisible = False
        Me.txtArticulos.Enabled = False
        Me.txtArticulos.Fecha = New Date(CType(0, Long))
        Me.txtArticulos.Hora = Nothing
        Me.txtArticulos.Location = New System.Drawing.Point(248, 39)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 117
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TTexto
        Me.txtArticulos.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(199, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "Articulos"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(110, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 119
        Me.Label7.Text = "Partidas"
        '
        'txtPartidas
        '
        Me.txtPartidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPartidas.BackColor = System.Drawing.Color.DarkGray
        Me.txtPartidas.Bloqueado = False
        Me.txtPartidas.ButtonVisible = False
        Me.txtPartidas.Enabled = False
        Me.txtPartidas.Fecha = New Date(CType(0, Long))
        Me.txtPartidas.Hora = Nothing
        Me.txtPartidas.Location = New System.Drawing.Point(157, 39)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 118
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TTexto
        Me.txtPartidas.Valor = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSaldo)
        Me.Panel1.Controls.Add(Me.txtNombreCliente)
        Me.Panel1.Controls.Add(Me.txtSaldo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtObservaciones)
        Me.Panel1.Controls.Add(Me.txtPartidas)
        Me.Panel1.Controls.Add(Me.txtFolio)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtArticulos)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtCliente)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(781, 76)
        Me.Panel1.TabIndex = 126
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.Location = New System.Drawing.Point(511, 3)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(81, 29)
        Me.lblSaldo.TabIndex = 128
        Me.lblSaldo.Text = "Saldo"
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.Bloqueado = False
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(152, 12)
        Me.txtNombreCliente.MaxCaracteres = 50
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Size = New System.Drawing.Size(295, 20)
        Me.txtNombreCliente.TabIndex = 127
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TTexto
        Me.txtNombreCliente.Valor = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(477, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Observaciones"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones.Bloqueado = False
        Me.txtObservaciones.ButtonVisible = False
        Me.txtObservaciones.Enabled = False
        Me.txtObservaciones.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones.Hora = Nothing
        Me.txtObservaciones.Location = New System.Drawing.Point(474, 50)
        Me.txtObservaciones.MaxCaracteres = 50
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.PoderEscribir = True
        Me.txtObservaciones.Size = New System.Drawing.Size(289, 20)
        Me.txtObservaciones.TabIndex = 24
        Me.txtObservaciones.Texto = ""
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TTexto
        Me.txtObservaciones.Valor = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboConcepto)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtDevoluciones)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.txtSaldoPendiente)
        Me.Panel2.Controls.Add(Me.txtAbono)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 312)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(781, 84)
        Me.Panel2.TabIndex = 127
        '
        'cboConcepto
        '
        Me.cboConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConcepto.FormattingEnabled = True
        Me.cboConcepto.Location = New System.Drawing.Point(370, 9)
        Me.cboConcepto.Name = "cboConcepto"
        Me.cboConcepto.Size = New System.Drawing.Size(135, 21)
        Me.cboConcepto.TabIndex = 157
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(288, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "Forma de pago"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 154
        Me.Label2.Text = "Devoluciones"
        '
        'txtDevoluciones
        '
        Me.txtDevoluciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDevoluciones.BackColor = System.Drawing.Color.DarkGray
        Me.txtDevoluciones.Bloqueado = False
        Me.txtDevoluciones.ButtonVisible = True
        Me.txtDevoluciones.Enabled = False
        Me.txtDevoluciones.Fecha = New Date(CType(0, Long))
        Me.txtDevoluciones.Hora = Nothing
        Me.txtDevoluciones.Location = New System.Drawing.Point(92, 10)
        Me.txtDevoluciones.MaxCaracteres = 0
        Me.txtDevoluciones.Name = "txtDevoluciones"
        Me.txtDevoluciones.Oracion = False
        Me.txtDevoluciones.Password = False
        Me.txtDevoluciones.PoderEscribir = True
        Me.txtDevoluciones.Size = New System.Drawing.Size(101, 20)
        Me.txtDevoluciones.TabIndex = 155
        Me.txtDevoluciones.Texto = ""
        Me.txtDevoluciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        Me.txtDevoluciones.Valor = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.btnCancelar)
        Me.Panel3.Controls.Add(Me.btnImprimeComprobante)
        Me.Panel3.Controls.Add(Me.btnAceptar)
        Me.Panel3.Controls.Add(Me.btnCerrar)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 60)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(781, 24)
        Me.Panel3.TabIndex = 153
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(0, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(76, 24)
        Me.btnCancelar.TabIndex = 30
        Me.btnCancelar.Text = "Ca&ncelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnImprimeComprobante
        '
        Me.btnImprimeComprobante.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimeComprobante.Enabled = False
        Me.btnImprimeComprobante.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimeComprobante.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimeComprobante.Location = New System.Drawing.Point(485, 0)
        Me.btnImprimeComprobante.Name = "btnImprimeComprobante"
        Me.btnImprimeComprobante.Size = New System.Drawing.Size(102, 24)
        Me.btnImprimeComprobante.TabIndex = 21
        Me.btnImprimeComprobante.TabStop = False
        Me.btnImprimeComprobante.Text = "&Imprimir Abono"
        Me.btnImprimeComprobante.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImprimeComprobante.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(587, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 19
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(684, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 20
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(535, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Realizar abono de"
        '
        'txtSaldoPendiente
        '
        Me.txtSaldoPendiente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldoPendiente.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldoPendiente.Bloqueado = False
        Me.txtSaldoPendiente.ButtonVisible = False
        Me.txtSaldoPendiente.Enabled = False
        Me.txtSaldoPendiente.Fecha = New Date(CType(0, Long))
        Me.txtSaldoPendiente.Hora = Nothing
        Me.txtSaldoPendiente.Location = New System.Drawing.Point(652, 33)
        Me.txtSaldoPendiente.MaxCaracteres = 0
        Me.txtSaldoPendiente.Name = "txtSaldoPendiente"
        Me.txtSaldoPendiente.Oracion = False
        Me.txtSaldoPendiente.Password = False
        Me.txtSaldoPendiente.PoderEscribir = True
        Me.txtSaldoPendiente.Size = New System.Drawing.Size(101, 20)
        Me.txtSaldoPendiente.TabIndex = 22
        Me.txtSaldoPendiente.Texto = ""
        Me.txtSaldoPendiente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        Me.txtSaldoPendiente.Valor = 0
        '
        'txtAbono
        '
        Me.txtAbono.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbono.BackColor = System.Drawing.Color.DarkGray
        Me.txtAbono.Bloqueado = False
        Me.txtAbono.ButtonVisible = True
        Me.txtAbono.Fecha = New Date(CType(0, Long))
        Me.txtAbono.Hora = Nothing
        Me.txtAbono.Location = New System.Drawing.Point(652, 7)
        Me.txtAbono.MaxCaracteres = 0
        Me.txtAbono.Name = "txtAbono"
        Me.txtAbono.Oracion = False
        Me.txtAbono.Password = False
        Me.txtAbono.PoderEscribir = True
        Me.txtAbono.Size = New System.Drawing.Size(101, 20)
        Me.txtAbono.TabIndex = 20
        Me.txtAbono.Texto = ""
        Me.txtAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        Me.txtAbono.Valor = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(561, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Saldo pendiente"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 76)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(781, 236)
        Me.TabControl1.TabIndex = 158
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GridDetalle)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(773, 210)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Detalle del ticket"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GridDetalle
        '
        Me.GridDetalle.AllowUserToAddRows = False
        Me.GridDetalle.AllowUserToDeleteRows = False
        Me.GridDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDetalle.Location = New System.Drawing.Point(3, 3)
        Me.GridDetalle.Name = "GridDetalle"
        Me.GridDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridDetalle.Size = New System.Drawing.Size(767, 204)
        Me.GridDetalle.TabIndex = 130
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.gridAbonos)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(773, 210)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detalle de abonos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'gridAbonos
        '
        Me.gridAbonos.AllowUserToAddRows = False
        Me.gridAbonos.AllowUserToDeleteRows = False
        Me.gridAbonos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAbonos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridAbonos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAbonos.Location = New System.Drawing.Point(3, 3)
        Me.gridAbonos.Name = "gridAbonos"
        Me.gridAbonos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAbonos.Size = New System.Drawing.Size(767, 204)
        Me.gridAbonos.TabIndex = 13
        Me.gridAbonos.TabStop = False
        '
        'frmInfoNota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(781, 396)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmInfoNota"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Liquidación de la nota"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.GridDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.gridAbonos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtArticulos As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPartidas As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSaldoPendiente As ClassLibrary1.UserControl1
    Friend WithEvents txtAbono As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimeComprobante As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GridDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents gridAbonos As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDevoluciones As ClassLibrary1.UserControl1
    Friend WithEvents cboConcepto As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
