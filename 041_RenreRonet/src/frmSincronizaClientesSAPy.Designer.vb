<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizaClientesSAPy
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
        Me.txtMostrar = New ClassLibrary1.UserControl1()
        Me.lblHoraFInal = New System.Windows.Forms.Label()
        Me.lblHoraInicial = New System.Windows.Forms.Label()
        Me.lblPag = New System.Windows.Forms.Label()
        Me.hiloTrabajador = New System.ComponentModel.BackgroundWorker()
        Me.txtPaginas = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRegs = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.btnActualizaClientes = New System.Windows.Forms.Button()
        Me.btnObtener = New System.Windows.Forms.Button()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.btnMostrarClientes = New System.Windows.Forms.Button()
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
        Me.txtMostrar.Location = New System.Drawing.Point(477, 12)
        Me.txtMostrar.MaxCaracteres = 10
        Me.txtMostrar.Name = "txtMostrar"
        Me.txtMostrar.Oracion = False
        Me.txtMostrar.Password = False
        Me.txtMostrar.Size = New System.Drawing.Size(76, 20)
        Me.txtMostrar.TabIndex = 156
        Me.txtMostrar.Texto = "100"
        Me.txtMostrar.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtMostrar.Valor = 0.0R
        '
        'lblHoraFInal
        '
        Me.lblHoraFInal.AutoSize = True
        Me.lblHoraFInal.Location = New System.Drawing.Point(205, 350)
        Me.lblHoraFInal.Name = "lblHoraFInal"
        Me.lblHoraFInal.Size = New System.Drawing.Size(47, 13)
        Me.lblHoraFInal.TabIndex = 155
        Me.lblHoraFInal.Text = "Hora Fin"
        '
        'lblHoraInicial
        '
        Me.lblHoraInicial.AutoSize = True
        Me.lblHoraInicial.Location = New System.Drawing.Point(12, 350)
        Me.lblHoraInicial.Name = "lblHoraInicial"
        Me.lblHoraInicial.Size = New System.Drawing.Size(58, 13)
        Me.lblHoraInicial.TabIndex = 154
        Me.lblHoraInicial.Text = "Hora Inicio"
        '
        'lblPag
        '
        Me.lblPag.AutoSize = True
        Me.lblPag.Location = New System.Drawing.Point(467, 123)
        Me.lblPag.Name = "lblPag"
        Me.lblPag.Size = New System.Drawing.Size(58, 13)
        Me.lblPag.TabIndex = 153
        Me.lblPag.Text = "Total Pags"
        '
        'hiloTrabajador
        '
        Me.hiloTrabajador.WorkerReportsProgress = True
        '
        'txtPaginas
        '
        Me.txtPaginas.Enabled = False
        Me.txtPaginas.Location = New System.Drawing.Point(525, 95)
        Me.txtPaginas.Name = "txtPaginas"
        Me.txtPaginas.Size = New System.Drawing.Size(76, 20)
        Me.txtPaginas.TabIndex = 152
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(461, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 151
        Me.Label4.Text = "Total Pags"
        '
        'txtRegs
        '
        Me.txtRegs.Enabled = False
        Me.txtRegs.Location = New System.Drawing.Point(525, 71)
        Me.txtRegs.Name = "txtRegs"
        Me.txtRegs.Size = New System.Drawing.Size(76, 20)
        Me.txtRegs.TabIndex = 150
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(461, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 149
        Me.Label3.Text = "Total Regs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(367, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "Registros por página"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 376)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 24)
        Me.Panel1.TabIndex = 143
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.RenreRo.net.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(511, 0)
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
        Me.grid.Location = New System.Drawing.Point(12, 41)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(429, 296)
        Me.grid.TabIndex = 142
        '
        'txtSucursal
        '
        Me.txtSucursal.Enabled = False
        Me.txtSucursal.Location = New System.Drawing.Point(224, 12)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(100, 20)
        Me.txtSucursal.TabIndex = 141
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(171, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 140
        Me.Label1.Text = "Sucursal"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Enabled = False
        Me.txtEmpresa.Location = New System.Drawing.Point(62, 12)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(100, 20)
        Me.txtEmpresa.TabIndex = 139
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(9, 14)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 138
        Me.lblEmpresa.Text = "Empresa"
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(464, 225)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(126, 23)
        Me.pBar.TabIndex = 137
        '
        'btnActualizaClientes
        '
        Me.btnActualizaClientes.Enabled = False
        Me.btnActualizaClientes.Image = Global.RenreRo.net.My.Resources.Resources.process1
        Me.btnActualizaClientes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActualizaClientes.Location = New System.Drawing.Point(464, 309)
        Me.btnActualizaClientes.Name = "btnActualizaClientes"
        Me.btnActualizaClientes.Size = New System.Drawing.Size(126, 24)
        Me.btnActualizaClientes.TabIndex = 147
        Me.btnActualizaClientes.Text = "&Actualizar"
        Me.btnActualizaClientes.UseVisualStyleBackColor = True
        '
        'btnObtener
        '
        Me.btnObtener.Image = Global.RenreRo.net.My.Resources.Resources.download2
        Me.btnObtener.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnObtener.Location = New System.Drawing.Point(464, 279)
        Me.btnObtener.Name = "btnObtener"
        Me.btnObtener.Size = New System.Drawing.Size(126, 24)
        Me.btnObtener.TabIndex = 146
        Me.btnObtener.Text = "&Obtener"
        Me.btnObtener.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnObtener.UseVisualStyleBackColor = True
        '
        'btnEnviar
        '
        Me.btnEnviar.Enabled = False
        Me.btnEnviar.Image = Global.RenreRo.net.My.Resources.Resources.upload1
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEnviar.Location = New System.Drawing.Point(464, 161)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(126, 24)
        Me.btnEnviar.TabIndex = 145
        Me.btnEnviar.Text = "&Enviar"
        Me.btnEnviar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnMostrarClientes
        '
        Me.btnMostrarClientes.Image = Global.RenreRo.net.My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrarClientes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarClientes.Location = New System.Drawing.Point(464, 41)
        Me.btnMostrarClientes.Name = "btnMostrarClientes"
        Me.btnMostrarClientes.Size = New System.Drawing.Size(126, 24)
        Me.btnMostrarClientes.TabIndex = 144
        Me.btnMostrarClientes.Text = "Mostrar Clientes"
        Me.btnMostrarClientes.UseVisualStyleBackColor = True
        '
        'frmSincronizaClientesSAPy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtMostrar)
        Me.Controls.Add(Me.lblHoraFInal)
        Me.Controls.Add(Me.lblHoraInicial)
        Me.Controls.Add(Me.lblPag)
        Me.Controls.Add(Me.txtPaginas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRegs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnActualizaClientes)
        Me.Controls.Add(Me.btnObtener)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.btnMostrarClientes)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.pBar)
        Me.Name = "frmSincronizaClientesSAPy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronización en la Nube, Catálogo de Clientes"
        Me.Panel1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents txtMostrar As ClassLibrary1.UserControl1
    Friend WithEvents lblHoraFInal As System.Windows.Forms.Label
    Friend WithEvents lblHoraInicial As System.Windows.Forms.Label
    Friend WithEvents lblPag As System.Windows.Forms.Label
    Friend WithEvents hiloTrabajador As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtPaginas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRegs As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnActualizaClientes As System.Windows.Forms.Button
    Friend WithEvents btnObtener As System.Windows.Forms.Button
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnMostrarClientes As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
End Class
