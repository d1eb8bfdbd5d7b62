<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm19Hnos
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnRecepcion = New System.Windows.Forms.Button()
        Me.btnConsulta = New System.Windows.Forms.Button()
        Me.btnPedidos = New System.Windows.Forms.Button()
        Me.btnCredito = New System.Windows.Forms.Button()
        Me.strLinea = New System.Windows.Forms.Label()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.panelLateral = New System.Windows.Forms.Panel()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.btnCorte = New System.Windows.Forms.Button()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.panelTotales = New System.Windows.Forms.Panel()
        Me.btnCobrar = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelAbajo = New System.Windows.Forms.Panel()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCambio = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.PanelTodos = New System.Windows.Forms.Panel()
        Me.PrintSysalor = New System.Drawing.Printing.PrintDocument()
        Me.panelTop.SuspendLayout()
        Me.panelLateral.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTotales.SuspendLayout()
        Me.PanelAbajo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.DimGray
        Me.panelTop.Controls.Add(Me.lblCuantos)
        Me.panelTop.Controls.Add(Me.Button2)
        Me.panelTop.Controls.Add(Me.btnRecepcion)
        Me.panelTop.Controls.Add(Me.btnConsulta)
        Me.panelTop.Controls.Add(Me.btnPedidos)
        Me.panelTop.Controls.Add(Me.btnCredito)
        Me.panelTop.Controls.Add(Me.strLinea)
        Me.panelTop.Controls.Add(Me.btnMuestra)
        Me.panelTop.Controls.Add(Me.lblPrecio)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(937, 56)
        Me.panelTop.TabIndex = 17
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCuantos.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuantos.ForeColor = System.Drawing.Color.Snow
        Me.lblCuantos.Location = New System.Drawing.Point(562, 0)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(40, 42)
        Me.lblCuantos.TabIndex = 97
        Me.lblCuantos.Text = "0"
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button2.Image = My.Resources.Resources.precios
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(602, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(70, 56)
        Me.Button2.TabIndex = 95
        Me.Button2.Text = "Movs caja"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnRecepcion
        '
        Me.btnRecepcion.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRecepcion.Image = My.Resources.Resources.recepcion2
        Me.btnRecepcion.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRecepcion.Location = New System.Drawing.Point(672, 0)
        Me.btnRecepcion.Name = "btnRecepcion"
        Me.btnRecepcion.Size = New System.Drawing.Size(70, 56)
        Me.btnRecepcion.TabIndex = 94
        Me.btnRecepcion.Text = "Recepción"
        Me.btnRecepcion.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRecepcion.UseVisualStyleBackColor = True
        '
        'btnConsulta
        '
        Me.btnConsulta.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnConsulta.Image = My.Resources.Resources.preview2
        Me.btnConsulta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnConsulta.Location = New System.Drawing.Point(742, 0)
        Me.btnConsulta.Name = "btnConsulta"
        Me.btnConsulta.Size = New System.Drawing.Size(65, 56)
        Me.btnConsulta.TabIndex = 92
        Me.btnConsulta.Text = "Consultas"
        Me.btnConsulta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConsulta.UseVisualStyleBackColor = True
        '
        'btnPedidos
        '
        Me.btnPedidos.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPedidos.Image = My.Resources.Resources.recepcion
        Me.btnPedidos.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPedidos.Location = New System.Drawing.Point(807, 0)
        Me.btnPedidos.Name = "btnPedidos"
        Me.btnPedidos.Size = New System.Drawing.Size(65, 56)
        Me.btnPedidos.TabIndex = 90
        Me.btnPedidos.Text = "Pedidos"
        Me.btnPedidos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPedidos.UseVisualStyleBackColor = True
        '
        'btnCredito
        '
        Me.btnCredito.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCredito.Image = My.Resources.Resources.retiro32
        Me.btnCredito.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCredito.Location = New System.Drawing.Point(872, 0)
        Me.btnCredito.Name = "btnCredito"
        Me.btnCredito.Size = New System.Drawing.Size(65, 56)
        Me.btnCredito.TabIndex = 88
        Me.btnCredito.Text = "Créditos"
        Me.btnCredito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCredito.UseVisualStyleBackColor = True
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
        Me.btnMuestra.Location = New System.Drawing.Point(0, 0)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(116, 56)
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(271, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Folio"
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.ForeColor = System.Drawing.Color.White
        Me.lblUsuario.Location = New System.Drawing.Point(157, 12)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 82
        Me.lblUsuario.Text = "Usuario"
        '
        'panelLateral
        '
        Me.panelLateral.Controls.Add(Me.grid)
        Me.panelLateral.Controls.Add(Me.btnCorte)
        Me.panelLateral.Controls.Add(Me.txtTotal)
        Me.panelLateral.Controls.Add(Me.panelTotales)
        Me.panelLateral.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelLateral.Location = New System.Drawing.Point(744, 56)
        Me.panelLateral.Name = "panelLateral"
        Me.panelLateral.Size = New System.Drawing.Size(193, 648)
        Me.panelLateral.TabIndex = 27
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
        Me.grid.Size = New System.Drawing.Size(193, 465)
        Me.grid.TabIndex = 88
        '
        'btnCorte
        '
        Me.btnCorte.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCorte.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorte.ForeColor = System.Drawing.Color.Red
        Me.btnCorte.Image = My.Resources.Resources.precios
        Me.btnCorte.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCorte.Location = New System.Drawing.Point(0, 465)
        Me.btnCorte.Name = "btnCorte"
        Me.btnCorte.Size = New System.Drawing.Size(193, 56)
        Me.btnCorte.TabIndex = 87
        Me.btnCorte.Text = "Corte"
        Me.btnCorte.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCorte.UseVisualStyleBackColor = True
        '
        'txtTotal
        '
        Me.txtTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtTotal.Font = New System.Drawing.Font("Arial", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.ForeColor = System.Drawing.Color.Red
        Me.txtTotal.Location = New System.Drawing.Point(0, 521)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(193, 50)
        Me.txtTotal.TabIndex = 76
        Me.txtTotal.Text = "0.00"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'panelTotales
        '
        Me.panelTotales.Controls.Add(Me.btnCobrar)
        Me.panelTotales.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelTotales.Location = New System.Drawing.Point(0, 571)
        Me.panelTotales.Name = "panelTotales"
        Me.panelTotales.Size = New System.Drawing.Size(193, 77)
        Me.panelTotales.TabIndex = 0
        '
        'btnCobrar
        '
        Me.btnCobrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCobrar.Image = My.Resources.Resources._1366496725_money1
        Me.btnCobrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCobrar.Location = New System.Drawing.Point(12, 6)
        Me.btnCobrar.Name = "btnCobrar"
        Me.btnCobrar.Size = New System.Drawing.Size(170, 66)
        Me.btnCobrar.TabIndex = 0
        Me.btnCobrar.Text = "Cobrar"
        Me.btnCobrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCobrar.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'PanelAbajo
        '
        Me.PanelAbajo.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PanelAbajo.Controls.Add(Me.lblPago)
        Me.PanelAbajo.Controls.Add(Me.Label7)
        Me.PanelAbajo.Controls.Add(Me.lblCambio)
        Me.PanelAbajo.Controls.Add(Me.Label4)
        Me.PanelAbajo.Controls.Add(Me.Label2)
        Me.PanelAbajo.Controls.Add(Me.txtFolio)
        Me.PanelAbajo.Controls.Add(Me.Label1)
        Me.PanelAbajo.Controls.Add(Me.txtUsuario)
        Me.PanelAbajo.Controls.Add(Me.lblUsuario)
        Me.PanelAbajo.Controls.Add(Me.Button1)
        Me.PanelAbajo.Controls.Add(Me.txtCodigo)
        Me.PanelAbajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelAbajo.Location = New System.Drawing.Point(0, 672)
        Me.PanelAbajo.Name = "PanelAbajo"
        Me.PanelAbajo.Size = New System.Drawing.Size(744, 32)
        Me.PanelAbajo.TabIndex = 28
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPago.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPago.Location = New System.Drawing.Point(431, 4)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(49, 24)
        Me.lblPago.TabIndex = 89
        Me.lblPago.Text = "0.00"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(399, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "Pago"
        '
        'lblCambio
        '
        Me.lblCambio.AutoSize = True
        Me.lblCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCambio.ForeColor = System.Drawing.Color.Red
        Me.lblCambio.Location = New System.Drawing.Point(564, 4)
        Me.lblCambio.Name = "lblCambio"
        Me.lblCambio.Size = New System.Drawing.Size(49, 24)
        Me.lblCambio.TabIndex = 87
        Me.lblCambio.Text = "0.00"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(522, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Cambio"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(13, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 83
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
        Me.txtFolio.Location = New System.Drawing.Point(303, 9)
        Me.txtFolio.MaxCaracteres = 0
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(48, 20)
        Me.txtFolio.TabIndex = 85
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFolio.Valor = 0.0R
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
        Me.txtUsuario.Location = New System.Drawing.Point(204, 9)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(58, 20)
        Me.txtUsuario.TabIndex = 83
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtUsuario.Valor = 0.0R
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources._1358294016_close
        Me.Button1.Location = New System.Drawing.Point(650, 1)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 30)
        Me.Button1.TabIndex = 1
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.Color.DarkGray
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(59, 9)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(92, 20)
        Me.txtCodigo.TabIndex = 0
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtCodigo.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSig)
        Me.Panel1.Controls.Add(Me.btnAnt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 631)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 41)
        Me.Panel1.TabIndex = 33
        '
        'btnSig
        '
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSig.Enabled = False
        Me.btnSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSig.Image = My.Resources.Resources.forward1
        Me.btnSig.Location = New System.Drawing.Point(583, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(161, 41)
        Me.btnSig.TabIndex = 2
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSig.UseVisualStyleBackColor = True
        '
        'btnAnt
        '
        Me.btnAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnt.Enabled = False
        Me.btnAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnt.Image = My.Resources.Resources.back2
        Me.btnAnt.Location = New System.Drawing.Point(0, 0)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(161, 41)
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
        Me.PanelTodos.Size = New System.Drawing.Size(744, 575)
        Me.PanelTodos.TabIndex = 34
        '
        'PrintSysalor
        '
        '
        'frm19Hnos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 704)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelTodos)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelAbajo)
        Me.Controls.Add(Me.panelLateral)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frm19Hnos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.panelLateral.ResumeLayout(False)
        Me.panelLateral.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTotales.ResumeLayout(False)
        Me.PanelAbajo.ResumeLayout(False)
        Me.PanelAbajo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents btnMuestra As System.Windows.Forms.Button
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents panelLateral As System.Windows.Forms.Panel
    Friend WithEvents panelTotales As System.Windows.Forms.Panel
    Friend WithEvents btnCobrar As System.Windows.Forms.Button
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelAbajo As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblCambio As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents strLinea As System.Windows.Forms.Label
    Friend WithEvents PanelTodos As System.Windows.Forms.Panel
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnCorte As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents PrintSysalor As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnCredito As System.Windows.Forms.Button
    Friend WithEvents btnPedidos As System.Windows.Forms.Button
    Friend WithEvents btnConsulta As System.Windows.Forms.Button
    Friend WithEvents btnRecepcion As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
End Class
