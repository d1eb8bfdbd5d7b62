<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizarInveSAPy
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
        Me.txtMostrar = New ClassLibrary1.UserControl1()
        Me.lblPag = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHoraFInal = New System.Windows.Forms.Label()
        Me.lblHoraInicial = New System.Windows.Forms.Label()
        Me.txtPaginas = New System.Windows.Forms.TextBox()
        Me.txtRegs = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.hiloTrabajador = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.btnActualizarAlternos = New System.Windows.Forms.Button()
        Me.btnMostrarAlternos = New System.Windows.Forms.Button()
        Me.btnObtenerAlternos = New System.Windows.Forms.Button()
        Me.btnEnviarAlternos = New System.Windows.Forms.Button()
        Me.btnActualizarInventario = New System.Windows.Forms.Button()
        Me.btnObtener = New System.Windows.Forms.Button()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.btnMostrarInventario = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMostrar
        '
        Me.txtMostrar.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMostrar.BackColor = System.Drawing.SystemColors.Control
        Me.txtMostrar.ButtonVisible = False
        Me.txtMostrar.Fecha = New Date(CType(0, Long))
        Me.txtMostrar.Hora = Nothing
        Me.txtMostrar.Location = New System.Drawing.Point(644, 12)
        Me.txtMostrar.MaxCaracteres = 10
        Me.txtMostrar.Name = "txtMostrar"
        Me.txtMostrar.Oracion = False
        Me.txtMostrar.Password = False
        Me.txtMostrar.Size = New System.Drawing.Size(76, 20)
        Me.txtMostrar.TabIndex = 153
        Me.txtMostrar.Texto = "200"
        Me.txtMostrar.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtMostrar.Valor = 0
        '
        'lblPag
        '
        Me.lblPag.AutoSize = True
        Me.lblPag.Location = New System.Drawing.Point(564, 144)
        Me.lblPag.Name = "lblPag"
        Me.lblPag.Size = New System.Drawing.Size(58, 13)
        Me.lblPag.TabIndex = 152
        Me.lblPag.Text = "Total Pags"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(558, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 150
        Me.Label4.Text = "Total Pags"
        '
        'lblHoraFInal
        '
        Me.lblHoraFInal.AutoSize = True
        Me.lblHoraFInal.Location = New System.Drawing.Point(564, 354)
        Me.lblHoraFInal.Name = "lblHoraFInal"
        Me.lblHoraFInal.Size = New System.Drawing.Size(47, 13)
        Me.lblHoraFInal.TabIndex = 146
        Me.lblHoraFInal.Text = "Hora Fin"
        '
        'lblHoraInicial
        '
        Me.lblHoraInicial.AutoSize = True
        Me.lblHoraInicial.Location = New System.Drawing.Point(564, 333)
        Me.lblHoraInicial.Name = "lblHoraInicial"
        Me.lblHoraInicial.Size = New System.Drawing.Size(58, 13)
        Me.lblHoraInicial.TabIndex = 147
        Me.lblHoraInicial.Text = "Hora Inicio"
        '
        'txtPaginas
        '
        Me.txtPaginas.Enabled = False
        Me.txtPaginas.Location = New System.Drawing.Point(622, 116)
        Me.txtPaginas.Name = "txtPaginas"
        Me.txtPaginas.Size = New System.Drawing.Size(76, 20)
        Me.txtPaginas.TabIndex = 151
        '
        'txtRegs
        '
        Me.txtRegs.Enabled = False
        Me.txtRegs.Location = New System.Drawing.Point(622, 92)
        Me.txtRegs.Name = "txtRegs"
        Me.txtRegs.Size = New System.Drawing.Size(76, 20)
        Me.txtRegs.TabIndex = 149
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(558, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 148
        Me.Label3.Text = "Total Regs"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 393)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(733, 24)
        Me.Panel1.TabIndex = 141
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(636, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(11, 53)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(496, 290)
        Me.grid.TabIndex = 140
        '
        'txtSucursal
        '
        Me.txtSucursal.Enabled = False
        Me.txtSucursal.Location = New System.Drawing.Point(223, 12)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(100, 20)
        Me.txtSucursal.TabIndex = 139
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Enabled = False
        Me.txtEmpresa.Location = New System.Drawing.Point(61, 12)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(100, 20)
        Me.txtEmpresa.TabIndex = 136
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(8, 14)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 135
        Me.lblEmpresa.Text = "Empresa"
        '
        'hiloTrabajador
        '
        Me.hiloTrabajador.WorkerReportsProgress = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(534, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Registros por página"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Sucursal"
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(561, 295)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(153, 23)
        Me.pBar.TabIndex = 134
        '
        'btnActualizarAlternos
        '
        Me.btnActualizarAlternos.Enabled = False
        Me.btnActualizarAlternos.Image = My.Resources.Resources.process2
        Me.btnActualizarAlternos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActualizarAlternos.Location = New System.Drawing.Point(353, 355)
        Me.btnActualizarAlternos.Name = "btnActualizarAlternos"
        Me.btnActualizarAlternos.Size = New System.Drawing.Size(108, 22)
        Me.btnActualizarAlternos.TabIndex = 157
        Me.btnActualizarAlternos.Text = "&Actualizar Alternos"
        Me.btnActualizarAlternos.UseVisualStyleBackColor = True
        Me.btnActualizarAlternos.Visible = False
        '
        'btnMostrarAlternos
        '
        Me.btnMostrarAlternos.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrarAlternos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarAlternos.Location = New System.Drawing.Point(11, 354)
        Me.btnMostrarAlternos.Name = "btnMostrarAlternos"
        Me.btnMostrarAlternos.Size = New System.Drawing.Size(108, 24)
        Me.btnMostrarAlternos.TabIndex = 156
        Me.btnMostrarAlternos.Text = "Mostrar Alternos"
        Me.btnMostrarAlternos.UseVisualStyleBackColor = True
        Me.btnMostrarAlternos.Visible = False
        '
        'btnObtenerAlternos
        '
        Me.btnObtenerAlternos.Image = My.Resources.Resources.download3
        Me.btnObtenerAlternos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnObtenerAlternos.Location = New System.Drawing.Point(239, 354)
        Me.btnObtenerAlternos.Name = "btnObtenerAlternos"
        Me.btnObtenerAlternos.Size = New System.Drawing.Size(108, 23)
        Me.btnObtenerAlternos.TabIndex = 155
        Me.btnObtenerAlternos.Text = "O&btener Alternos"
        Me.btnObtenerAlternos.UseVisualStyleBackColor = True
        Me.btnObtenerAlternos.Visible = False
        '
        'btnEnviarAlternos
        '
        Me.btnEnviarAlternos.Enabled = False
        Me.btnEnviarAlternos.Image = My.Resources.Resources.upload1
        Me.btnEnviarAlternos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviarAlternos.Location = New System.Drawing.Point(125, 354)
        Me.btnEnviarAlternos.Name = "btnEnviarAlternos"
        Me.btnEnviarAlternos.Size = New System.Drawing.Size(108, 23)
        Me.btnEnviarAlternos.TabIndex = 154
        Me.btnEnviarAlternos.Text = "E&nviar Alternos"
        Me.btnEnviarAlternos.UseVisualStyleBackColor = True
        Me.btnEnviarAlternos.Visible = False
        '
        'btnActualizarInventario
        '
        Me.btnActualizarInventario.Enabled = False
        Me.btnActualizarInventario.Image = My.Resources.Resources.process2
        Me.btnActualizarInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActualizarInventario.Location = New System.Drawing.Point(561, 263)
        Me.btnActualizarInventario.Name = "btnActualizarInventario"
        Me.btnActualizarInventario.Size = New System.Drawing.Size(153, 22)
        Me.btnActualizarInventario.TabIndex = 145
        Me.btnActualizarInventario.Text = "&Actualizar"
        Me.btnActualizarInventario.UseVisualStyleBackColor = True
        '
        'btnObtener
        '
        Me.btnObtener.Image = My.Resources.Resources.download3
        Me.btnObtener.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnObtener.Location = New System.Drawing.Point(561, 232)
        Me.btnObtener.Name = "btnObtener"
        Me.btnObtener.Size = New System.Drawing.Size(153, 25)
        Me.btnObtener.TabIndex = 144
        Me.btnObtener.Text = "&Obtener"
        Me.btnObtener.UseVisualStyleBackColor = True
        '
        'btnEnviar
        '
        Me.btnEnviar.Enabled = False
        Me.btnEnviar.Image = My.Resources.Resources.upload1
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviar.Location = New System.Drawing.Point(561, 160)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(153, 23)
        Me.btnEnviar.TabIndex = 143
        Me.btnEnviar.Text = "&Enviar"
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnMostrarInventario
        '
        Me.btnMostrarInventario.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrarInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarInventario.Location = New System.Drawing.Point(567, 52)
        Me.btnMostrarInventario.Name = "btnMostrarInventario"
        Me.btnMostrarInventario.Size = New System.Drawing.Size(153, 24)
        Me.btnMostrarInventario.TabIndex = 142
        Me.btnMostrarInventario.Text = "Mostrar Inventario"
        Me.btnMostrarInventario.UseVisualStyleBackColor = True
        '
        'frmSincronizarInveSAPy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(733, 417)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnActualizarAlternos)
        Me.Controls.Add(Me.btnMostrarAlternos)
        Me.Controls.Add(Me.txtMostrar)
        Me.Controls.Add(Me.lblPag)
        Me.Controls.Add(Me.btnObtenerAlternos)
        Me.Controls.Add(Me.btnEnviarAlternos)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblHoraFInal)
        Me.Controls.Add(Me.lblHoraInicial)
        Me.Controls.Add(Me.btnActualizarInventario)
        Me.Controls.Add(Me.btnObtener)
        Me.Controls.Add(Me.txtPaginas)
        Me.Controls.Add(Me.txtRegs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.btnMostrarInventario)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pBar)
        Me.Name = "frmSincronizarInveSAPy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronización en la Nube, Catálogo de Inventario"
        Me.Panel1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnActualizarAlternos As System.Windows.Forms.Button
    Friend WithEvents btnMostrarAlternos As System.Windows.Forms.Button
    Friend WithEvents txtMostrar As ClassLibrary1.UserControl1
    Friend WithEvents lblPag As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnObtenerAlternos As System.Windows.Forms.Button
    Friend WithEvents btnEnviarAlternos As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHoraFInal As System.Windows.Forms.Label
    Friend WithEvents lblHoraInicial As System.Windows.Forms.Label
    Friend WithEvents btnActualizarInventario As System.Windows.Forms.Button
    Friend WithEvents btnObtener As System.Windows.Forms.Button
    Friend WithEvents txtPaginas As System.Windows.Forms.TextBox
    Friend WithEvents txtRegs As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents btnMostrarInventario As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents hiloTrabajador As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar

End Class
