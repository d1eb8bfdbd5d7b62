<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTools2018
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
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClienteDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatosDeEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RutaRemotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GenerarPolizasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesmarcarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnClientes = New System.Windows.Forms.Button()
        Me.btnProveedores = New System.Windows.Forms.Button()
        Me.btnAuditor = New System.Windows.Forms.Button()
        Me.btnConsultasSQL = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnActualizaciones = New System.Windows.Forms.Button()
        Me.frmAuditoriaCxC = New System.Windows.Forms.Button()
        Me.btnResolverVendedores = New System.Windows.Forms.Button()
        Me.btnLaLoma = New System.Windows.Forms.Button()
        Me.pBAR = New System.Windows.Forms.ProgressBar()
        Me.Panel4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 486)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(660, 24)
        Me.Panel4.TabIndex = 149
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(563, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpcionesToolStripMenuItem, Me.AcercaDeToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(660, 24)
        Me.MenuStrip1.TabIndex = 150
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OpcionesToolStripMenuItem
        '
        Me.OpcionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClienteDefaultToolStripMenuItem, Me.DatosDeEmpresaToolStripMenuItem, Me.RutaRemotaToolStripMenuItem, Me.ToolStripSeparator1, Me.GenerarPolizasToolStripMenuItem, Me.DesmarcarToolStripMenuItem})
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.OpcionesToolStripMenuItem.Text = "Opciones"
        '
        'ClienteDefaultToolStripMenuItem
        '
        Me.ClienteDefaultToolStripMenuItem.Name = "ClienteDefaultToolStripMenuItem"
        Me.ClienteDefaultToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ClienteDefaultToolStripMenuItem.Text = "Cliente Default..."
        '
        'DatosDeEmpresaToolStripMenuItem
        '
        Me.DatosDeEmpresaToolStripMenuItem.Name = "DatosDeEmpresaToolStripMenuItem"
        Me.DatosDeEmpresaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.DatosDeEmpresaToolStripMenuItem.Text = "Datos de Empresa..."
        '
        'RutaRemotaToolStripMenuItem
        '
        Me.RutaRemotaToolStripMenuItem.Name = "RutaRemotaToolStripMenuItem"
        Me.RutaRemotaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.RutaRemotaToolStripMenuItem.Text = "Ruta Remota..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(174, 6)
        '
        'GenerarPolizasToolStripMenuItem
        '
        Me.GenerarPolizasToolStripMenuItem.Name = "GenerarPolizasToolStripMenuItem"
        Me.GenerarPolizasToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.GenerarPolizasToolStripMenuItem.Text = "Generar Polizas..."
        '
        'DesmarcarToolStripMenuItem
        '
        Me.DesmarcarToolStripMenuItem.Name = "DesmarcarToolStripMenuItem"
        Me.DesmarcarToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.DesmarcarToolStripMenuItem.Text = "Desmarcar..."
        '
        'AcercaDeToolStripMenuItem
        '
        Me.AcercaDeToolStripMenuItem.Name = "AcercaDeToolStripMenuItem"
        Me.AcercaDeToolStripMenuItem.Size = New System.Drawing.Size(80, 20)
        Me.AcercaDeToolStripMenuItem.Text = "Acerca de..."
        '
        'btnClientes
        '
        Me.btnClientes.Location = New System.Drawing.Point(12, 73)
        Me.btnClientes.Name = "btnClientes"
        Me.btnClientes.Size = New System.Drawing.Size(268, 31)
        Me.btnClientes.TabIndex = 152
        Me.btnClientes.Text = "Alta de Clientes desde Microsoft Excel..."
        Me.btnClientes.UseVisualStyleBackColor = True
        '
        'btnProveedores
        '
        Me.btnProveedores.Location = New System.Drawing.Point(12, 40)
        Me.btnProveedores.Name = "btnProveedores"
        Me.btnProveedores.Size = New System.Drawing.Size(268, 31)
        Me.btnProveedores.TabIndex = 151
        Me.btnProveedores.Text = "Alta de Proveedores desde Microsoft Excel..."
        Me.btnProveedores.UseVisualStyleBackColor = True
        '
        'btnAuditor
        '
        Me.btnAuditor.Location = New System.Drawing.Point(12, 196)
        Me.btnAuditor.Name = "btnAuditor"
        Me.btnAuditor.Size = New System.Drawing.Size(265, 31)
        Me.btnAuditor.TabIndex = 29
        Me.btnAuditor.Text = "Auditor de Inventario..."
        Me.btnAuditor.UseVisualStyleBackColor = True
        '
        'btnConsultasSQL
        '
        Me.btnConsultasSQL.Location = New System.Drawing.Point(382, 40)
        Me.btnConsultasSQL.Name = "btnConsultasSQL"
        Me.btnConsultasSQL.Size = New System.Drawing.Size(265, 31)
        Me.btnConsultasSQL.TabIndex = 153
        Me.btnConsultasSQL.Text = "Consultas SQL..."
        Me.btnConsultasSQL.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Enabled = False
        Me.btnReset.Location = New System.Drawing.Point(382, 125)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(268, 31)
        Me.btnReset.TabIndex = 154
        Me.btnReset.Text = "Resetear sistema"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnActualizaciones
        '
        Me.btnActualizaciones.Location = New System.Drawing.Point(12, 365)
        Me.btnActualizaciones.Name = "btnActualizaciones"
        Me.btnActualizaciones.Size = New System.Drawing.Size(265, 31)
        Me.btnActualizaciones.TabIndex = 155
        Me.btnActualizaciones.Text = "Cargar Menu's nuevas actualizaciones..."
        Me.btnActualizaciones.UseVisualStyleBackColor = True
        '
        'frmAuditoriaCxC
        '
        Me.frmAuditoriaCxC.Location = New System.Drawing.Point(12, 233)
        Me.frmAuditoriaCxC.Name = "frmAuditoriaCxC"
        Me.frmAuditoriaCxC.Size = New System.Drawing.Size(265, 31)
        Me.frmAuditoriaCxC.TabIndex = 156
        Me.frmAuditoriaCxC.Text = "Auditor de CxC"
        Me.frmAuditoriaCxC.UseVisualStyleBackColor = True
        '
        'btnResolverVendedores
        '
        Me.btnResolverVendedores.Location = New System.Drawing.Point(12, 402)
        Me.btnResolverVendedores.Name = "btnResolverVendedores"
        Me.btnResolverVendedores.Size = New System.Drawing.Size(265, 31)
        Me.btnResolverVendedores.TabIndex = 157
        Me.btnResolverVendedores.Text = "Resolver Vendedores"
        Me.btnResolverVendedores.UseVisualStyleBackColor = True
        '
        'btnLaLoma
        '
        Me.btnLaLoma.Location = New System.Drawing.Point(379, 172)
        Me.btnLaLoma.Name = "btnLaLoma"
        Me.btnLaLoma.Size = New System.Drawing.Size(268, 31)
        Me.btnLaLoma.TabIndex = 158
        Me.btnLaLoma.Text = "La Loma"
        Me.btnLaLoma.UseVisualStyleBackColor = True
        '
        'pBAR
        '
        Me.pBAR.Location = New System.Drawing.Point(382, 233)
        Me.pBAR.Name = "pBAR"
        Me.pBAR.Size = New System.Drawing.Size(265, 23)
        Me.pBAR.TabIndex = 159
        '
        'frmTools2018
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(660, 510)
        Me.Controls.Add(Me.pBAR)
        Me.Controls.Add(Me.btnLaLoma)
        Me.Controls.Add(Me.btnResolverVendedores)
        Me.Controls.Add(Me.frmAuditoriaCxC)
        Me.Controls.Add(Me.btnActualizaciones)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnConsultasSQL)
        Me.Controls.Add(Me.btnAuditor)
        Me.Controls.Add(Me.btnClientes)
        Me.Controls.Add(Me.btnProveedores)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frmTools2018"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Herramientas RenreRo (Usar con precaución)"
        Me.Panel4.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OpcionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RutaRemotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AcercaDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClienteDefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatosDeEmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerarPolizasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesmarcarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnClientes As Button
    Friend WithEvents btnProveedores As Button
    Friend WithEvents btnAuditor As Button
    Friend WithEvents btnConsultasSQL As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnActualizaciones As System.Windows.Forms.Button
    Friend WithEvents frmAuditoriaCxC As Button
    Friend WithEvents btnResolverVendedores As System.Windows.Forms.Button
    Friend WithEvents btnLaLoma As System.Windows.Forms.Button
    Friend WithEvents pBAR As System.Windows.Forms.ProgressBar
End Class
