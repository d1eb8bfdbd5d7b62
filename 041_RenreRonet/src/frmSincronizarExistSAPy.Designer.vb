<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizarExistSAPy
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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblPag = New System.Windows.Forms.Label()
        Me.txtPaginas = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRegs = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMostrar = New ClassLibrary1.UserControl1()
        Me.lblHoraFInal = New System.Windows.Forms.Label()
        Me.lblHoraInicial = New System.Windows.Forms.Label()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.btnMostrarInventario = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 357)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(721, 24)
        Me.Panel1.TabIndex = 165
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(624, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblPag
        '
        Me.lblPag.AutoSize = True
        Me.lblPag.Location = New System.Drawing.Point(558, 183)
        Me.lblPag.Name = "lblPag"
        Me.lblPag.Size = New System.Drawing.Size(58, 13)
        Me.lblPag.TabIndex = 164
        Me.lblPag.Text = "Total Pags"
        '
        'txtPaginas
        '
        Me.txtPaginas.Enabled = False
        Me.txtPaginas.Location = New System.Drawing.Point(616, 155)
        Me.txtPaginas.Name = "txtPaginas"
        Me.txtPaginas.Size = New System.Drawing.Size(76, 20)
        Me.txtPaginas.TabIndex = 163
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(552, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 162
        Me.Label4.Text = "Total Pags"
        '
        'txtRegs
        '
        Me.txtRegs.Enabled = False
        Me.txtRegs.Location = New System.Drawing.Point(616, 131)
        Me.txtRegs.Name = "txtRegs"
        Me.txtRegs.Size = New System.Drawing.Size(76, 20)
        Me.txtRegs.TabIndex = 161
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(552, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 160
        Me.Label3.Text = "Total Regs"
        '
        'txtMostrar
        '
        Me.txtMostrar.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMostrar.BackColor = System.Drawing.SystemColors.Control
        Me.txtMostrar.ButtonVisible = False
        Me.txtMostrar.Fecha = New Date(CType(0, Long))
        Me.txtMostrar.Hora = Nothing
        Me.txtMostrar.Location = New System.Drawing.Point(638, 53)
        Me.txtMostrar.MaxCaracteres = CType(10, Short)
        Me.txtMostrar.Name = "txtMostrar"
        Me.txtMostrar.Oracion = False
        Me.txtMostrar.Password = False
        Me.txtMostrar.Size = New System.Drawing.Size(76, 20)
        Me.txtMostrar.TabIndex = 159
        Me.txtMostrar.Texto = "100"
        Me.txtMostrar.TipoCaja = ClassLibrary1.UserControl1.TipoDato._Short
        Me.txtMostrar.Valor = 0R
        '
        'lblHoraFInal
        '
        Me.lblHoraFInal.AutoSize = True
        Me.lblHoraFInal.Location = New System.Drawing.Point(558, 301)
        Me.lblHoraFInal.Name = "lblHoraFInal"
        Me.lblHoraFInal.Size = New System.Drawing.Size(47, 13)
        Me.lblHoraFInal.TabIndex = 157
        Me.lblHoraFInal.Text = "Hora Fin"
        '
        'lblHoraInicial
        '
        Me.lblHoraInicial.AutoSize = True
        Me.lblHoraInicial.Location = New System.Drawing.Point(558, 271)
        Me.lblHoraInicial.Name = "lblHoraInicial"
        Me.lblHoraInicial.Size = New System.Drawing.Size(58, 13)
        Me.lblHoraInicial.TabIndex = 158
        Me.lblHoraInicial.Text = "Hora Inicio"
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(12, 53)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(496, 290)
        Me.grid.TabIndex = 154
        '
        'txtSucursal
        '
        Me.txtSucursal.Enabled = False
        Me.txtSucursal.Location = New System.Drawing.Point(224, 12)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(100, 20)
        Me.txtSucursal.TabIndex = 153
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(528, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 151
        Me.Label2.Text = "Registros por página"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(171, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 152
        Me.Label1.Text = "Sucursal"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Enabled = False
        Me.txtEmpresa.Location = New System.Drawing.Point(62, 12)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(100, 20)
        Me.txtEmpresa.TabIndex = 150
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(9, 14)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 149
        Me.lblEmpresa.Text = "Empresa"
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(555, 232)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(153, 23)
        Me.pBar.TabIndex = 148
        '
        'btnEnviar
        '
        Me.btnEnviar.Enabled = False
        Me.btnEnviar.Image = My.Resources.Resources.upload1
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviar.Location = New System.Drawing.Point(555, 203)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(153, 23)
        Me.btnEnviar.TabIndex = 156
        Me.btnEnviar.Text = "&Enviar"
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnMostrarInventario
        '
        Me.btnMostrarInventario.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrarInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarInventario.Location = New System.Drawing.Point(555, 90)
        Me.btnMostrarInventario.Name = "btnMostrarInventario"
        Me.btnMostrarInventario.Size = New System.Drawing.Size(153, 24)
        Me.btnMostrarInventario.TabIndex = 155
        Me.btnMostrarInventario.Text = "Mostrar Inventario"
        Me.btnMostrarInventario.UseVisualStyleBackColor = True
        '
        'frmSincronizarExistSAPy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblPag)
        Me.Controls.Add(Me.txtPaginas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRegs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtMostrar)
        Me.Controls.Add(Me.lblHoraFInal)
        Me.Controls.Add(Me.lblHoraInicial)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.btnMostrarInventario)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.pBar)
        Me.Name = "frmSincronizarExistSAPy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronización en la Nube, Existencias"
        Me.Panel1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblPag As System.Windows.Forms.Label
    Friend WithEvents txtPaginas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRegs As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMostrar As ClassLibrary1.UserControl1
    Friend WithEvents lblHoraFInal As System.Windows.Forms.Label
    Friend WithEvents lblHoraInicial As System.Windows.Forms.Label
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents btnMostrarInventario As System.Windows.Forms.Button
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
End Class
