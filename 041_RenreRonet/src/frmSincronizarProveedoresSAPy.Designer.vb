<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizarProveedoresSAPy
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
        Me.lblHoraFInal = New System.Windows.Forms.Label()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.btnActualizaProveedores = New System.Windows.Forms.Button()
        Me.btnObtener = New System.Windows.Forms.Button()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.lblHoraInicial = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMostrar = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnMostrarClientes = New System.Windows.Forms.Button()
        Me.hiloTrabajador = New System.ComponentModel.BackgroundWorker()
        Me.lblPag = New System.Windows.Forms.Label()
        Me.txtPaginas = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRegs = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHoraFInal
        '
        Me.lblHoraFInal.AutoSize = True
        Me.lblHoraFInal.Location = New System.Drawing.Point(225, 364)
        Me.lblHoraFInal.Name = "lblHoraFInal"
        Me.lblHoraFInal.Size = New System.Drawing.Size(47, 13)
        Me.lblHoraFInal.TabIndex = 176
        Me.lblHoraFInal.Text = "Hora Fin"
        '
        'txtSucursal
        '
        Me.txtSucursal.Enabled = False
        Me.txtSucursal.Location = New System.Drawing.Point(231, 12)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(100, 20)
        Me.txtSucursal.TabIndex = 161
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Enabled = False
        Me.txtEmpresa.Location = New System.Drawing.Point(69, 12)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(100, 20)
        Me.txtEmpresa.TabIndex = 159
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(178, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 160
        Me.Label1.Text = "Sucursal"
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(572, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(16, 14)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 158
        Me.lblEmpresa.Text = "Empresa"
        '
        'btnActualizaProveedores
        '
        Me.btnActualizaProveedores.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnActualizaProveedores.Enabled = False
        Me.btnActualizaProveedores.Image = My.Resources.Resources.process
        Me.btnActualizaProveedores.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActualizaProveedores.Location = New System.Drawing.Point(474, 314)
        Me.btnActualizaProveedores.Name = "btnActualizaProveedores"
        Me.btnActualizaProveedores.Size = New System.Drawing.Size(126, 30)
        Me.btnActualizaProveedores.TabIndex = 167
        Me.btnActualizaProveedores.Text = "&Actualizar"
        Me.btnActualizaProveedores.UseVisualStyleBackColor = True
        '
        'btnObtener
        '
        Me.btnObtener.Image = My.Resources.Resources.download3
        Me.btnObtener.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnObtener.Location = New System.Drawing.Point(474, 281)
        Me.btnObtener.Name = "btnObtener"
        Me.btnObtener.Size = New System.Drawing.Size(126, 27)
        Me.btnObtener.TabIndex = 166
        Me.btnObtener.Text = "&Obtener"
        Me.btnObtener.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnObtener.UseVisualStyleBackColor = True
        '
        'btnEnviar
        '
        Me.btnEnviar.Enabled = False
        Me.btnEnviar.Image = My.Resources.Resources.upload
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEnviar.Location = New System.Drawing.Point(474, 158)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(126, 25)
        Me.btnEnviar.TabIndex = 165
        Me.btnEnviar.Text = "&Enviar"
        Me.btnEnviar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(19, 48)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(429, 296)
        Me.grid.TabIndex = 162
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(474, 209)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(126, 23)
        Me.pBar.TabIndex = 157
        '
        'lblHoraInicial
        '
        Me.lblHoraInicial.AutoSize = True
        Me.lblHoraInicial.Location = New System.Drawing.Point(32, 364)
        Me.lblHoraInicial.Name = "lblHoraInicial"
        Me.lblHoraInicial.Size = New System.Drawing.Size(58, 13)
        Me.lblHoraInicial.TabIndex = 175
        Me.lblHoraInicial.Text = "Hora Inicio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(478, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 170
        Me.Label3.Text = "Total Regs"
        '
        'txtMostrar
        '
        Me.txtMostrar.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMostrar.BackColor = System.Drawing.SystemColors.Control
        Me.txtMostrar.ButtonVisible = False
        Me.txtMostrar.Fecha = New Date(CType(0, Long))
        Me.txtMostrar.Hora = Nothing
        Me.txtMostrar.Location = New System.Drawing.Point(468, 14)
        Me.txtMostrar.MaxCaracteres = 10
        Me.txtMostrar.Name = "txtMostrar"
        Me.txtMostrar.Oracion = False
        Me.txtMostrar.Password = False
        Me.txtMostrar.Size = New System.Drawing.Size(76, 20)
        Me.txtMostrar.TabIndex = 169
        Me.txtMostrar.Texto = "100"
        Me.txtMostrar.TipoCaja = ClassLibrary1.UserControl1.TipoDato.SoloNumeros
        Me.txtMostrar.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(358, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 168
        Me.Label2.Text = "Registros por página"
        '
        'btnMostrarClientes
        '
        Me.btnMostrarClientes.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrarClientes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarClientes.Location = New System.Drawing.Point(479, 48)
        Me.btnMostrarClientes.Name = "btnMostrarClientes"
        Me.btnMostrarClientes.Size = New System.Drawing.Size(139, 24)
        Me.btnMostrarClientes.TabIndex = 164
        Me.btnMostrarClientes.Text = "Mostrar Proveedores"
        Me.btnMostrarClientes.UseVisualStyleBackColor = True
        '
        'hiloTrabajador
        '
        Me.hiloTrabajador.WorkerReportsProgress = True
        '
        'lblPag
        '
        Me.lblPag.AutoSize = True
        Me.lblPag.Location = New System.Drawing.Point(484, 130)
        Me.lblPag.Name = "lblPag"
        Me.lblPag.Size = New System.Drawing.Size(58, 13)
        Me.lblPag.TabIndex = 174
        Me.lblPag.Text = "Total Pags"
        '
        'txtPaginas
        '
        Me.txtPaginas.Enabled = False
        Me.txtPaginas.Location = New System.Drawing.Point(542, 102)
        Me.txtPaginas.Name = "txtPaginas"
        Me.txtPaginas.Size = New System.Drawing.Size(76, 20)
        Me.txtPaginas.TabIndex = 173
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(478, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 172
        Me.Label4.Text = "Total Pags"
        '
        'txtRegs
        '
        Me.txtRegs.Enabled = False
        Me.txtRegs.Location = New System.Drawing.Point(542, 78)
        Me.txtRegs.Name = "txtRegs"
        Me.txtRegs.Size = New System.Drawing.Size(76, 20)
        Me.txtRegs.TabIndex = 171
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 392)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(669, 24)
        Me.Panel1.TabIndex = 163
        '
        'frmSincronizarProveedoresSAPy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 416)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblHoraFInal)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.btnActualizaProveedores)
        Me.Controls.Add(Me.btnObtener)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.lblHoraInicial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtMostrar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnMostrarClientes)
        Me.Controls.Add(Me.lblPag)
        Me.Controls.Add(Me.txtPaginas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRegs)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmSincronizarProveedoresSAPy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronización en la Nube, Catálogo de Proveedores"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHoraFInal As System.Windows.Forms.Label
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents btnActualizaProveedores As System.Windows.Forms.Button
    Friend WithEvents btnObtener As System.Windows.Forms.Button
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblHoraInicial As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMostrar As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnMostrarClientes As System.Windows.Forms.Button
    Friend WithEvents hiloTrabajador As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblPag As System.Windows.Forms.Label
    Friend WithEvents txtPaginas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRegs As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
