<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfCloud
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radNo = New System.Windows.Forms.RadioButton()
        Me.radSi = New System.Windows.Forms.RadioButton()
        Me.chkSincronizarProveedores = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarClientes = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarCxP = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarPOS = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarCxC = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarInve = New System.Windows.Forms.CheckBox()
        Me.chkSincronizarVentas = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Deseas sincronizar tu información en la nube y acceder a tu portal para generar r" & _
            "eportes en base a tu información?"
        '
        'radNo
        '
        Me.radNo.AutoSize = True
        Me.radNo.Checked = True
        Me.radNo.Location = New System.Drawing.Point(12, 91)
        Me.radNo.Name = "radNo"
        Me.radNo.Size = New System.Drawing.Size(39, 17)
        Me.radNo.TabIndex = 2
        Me.radNo.TabStop = True
        Me.radNo.Text = "No"
        Me.radNo.UseVisualStyleBackColor = True
        '
        'radSi
        '
        Me.radSi.AutoSize = True
        Me.radSi.Location = New System.Drawing.Point(12, 68)
        Me.radSi.Name = "radSi"
        Me.radSi.Size = New System.Drawing.Size(34, 17)
        Me.radSi.TabIndex = 1
        Me.radSi.Text = "Si"
        Me.radSi.UseVisualStyleBackColor = True
        '
        'chkSincronizarProveedores
        '
        Me.chkSincronizarProveedores.AutoSize = True
        Me.chkSincronizarProveedores.Enabled = False
        Me.chkSincronizarProveedores.Location = New System.Drawing.Point(13, 181)
        Me.chkSincronizarProveedores.Name = "chkSincronizarProveedores"
        Me.chkSincronizarProveedores.Size = New System.Drawing.Size(243, 17)
        Me.chkSincronizarProveedores.TabIndex = 5
        Me.chkSincronizarProveedores.Text = "Sincronizar Proveedores de Forma automática"
        Me.chkSincronizarProveedores.UseVisualStyleBackColor = True
        '
        'chkSincronizarClientes
        '
        Me.chkSincronizarClientes.AutoSize = True
        Me.chkSincronizarClientes.Enabled = False
        Me.chkSincronizarClientes.Location = New System.Drawing.Point(13, 158)
        Me.chkSincronizarClientes.Name = "chkSincronizarClientes"
        Me.chkSincronizarClientes.Size = New System.Drawing.Size(220, 17)
        Me.chkSincronizarClientes.TabIndex = 4
        Me.chkSincronizarClientes.Text = "Sincronizar Clientes de Forma automática"
        Me.chkSincronizarClientes.UseVisualStyleBackColor = True
        '
        'chkSincronizarCxP
        '
        Me.chkSincronizarCxP.AutoSize = True
        Me.chkSincronizarCxP.Enabled = False
        Me.chkSincronizarCxP.Location = New System.Drawing.Point(13, 225)
        Me.chkSincronizarCxP.Name = "chkSincronizarCxP"
        Me.chkSincronizarCxP.Size = New System.Drawing.Size(202, 17)
        Me.chkSincronizarCxP.TabIndex = 7
        Me.chkSincronizarCxP.Text = "Sincronizar CxP de Forma automática"
        Me.chkSincronizarCxP.UseVisualStyleBackColor = True
        '
        'chkSincronizarPOS
        '
        Me.chkSincronizarPOS.AutoSize = True
        Me.chkSincronizarPOS.Enabled = False
        Me.chkSincronizarPOS.Location = New System.Drawing.Point(13, 250)
        Me.chkSincronizarPOS.Name = "chkSincronizarPOS"
        Me.chkSincronizarPOS.Size = New System.Drawing.Size(202, 17)
        Me.chkSincronizarPOS.TabIndex = 8
        Me.chkSincronizarPOS.Text = "Enviar Información de Cortes de POS"
        Me.chkSincronizarPOS.UseVisualStyleBackColor = True
        '
        'chkSincronizarCxC
        '
        Me.chkSincronizarCxC.AutoSize = True
        Me.chkSincronizarCxC.Enabled = False
        Me.chkSincronizarCxC.Location = New System.Drawing.Point(13, 202)
        Me.chkSincronizarCxC.Name = "chkSincronizarCxC"
        Me.chkSincronizarCxC.Size = New System.Drawing.Size(202, 17)
        Me.chkSincronizarCxC.TabIndex = 6
        Me.chkSincronizarCxC.Text = "Sincronizar CxC de Forma automática"
        Me.chkSincronizarCxC.UseVisualStyleBackColor = True
        '
        'chkSincronizarInve
        '
        Me.chkSincronizarInve.AutoSize = True
        Me.chkSincronizarInve.Enabled = False
        Me.chkSincronizarInve.Location = New System.Drawing.Point(13, 135)
        Me.chkSincronizarInve.Name = "chkSincronizarInve"
        Me.chkSincronizarInve.Size = New System.Drawing.Size(230, 17)
        Me.chkSincronizarInve.TabIndex = 3
        Me.chkSincronizarInve.Text = "Sincronizar Inventario de Forma automática"
        Me.chkSincronizarInve.UseVisualStyleBackColor = True
        '
        'chkSincronizarVentas
        '
        Me.chkSincronizarVentas.AutoSize = True
        Me.chkSincronizarVentas.Enabled = False
        Me.chkSincronizarVentas.Location = New System.Drawing.Point(13, 273)
        Me.chkSincronizarVentas.Name = "chkSincronizarVentas"
        Me.chkSincronizarVentas.Size = New System.Drawing.Size(211, 17)
        Me.chkSincronizarVentas.TabIndex = 9
        Me.chkSincronizarVentas.Text = "Enviar Información de Ventas y Utilidad"
        Me.chkSincronizarVentas.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 309)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(441, 24)
        Me.Panel2.TabIndex = 102
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.RenreRo.net.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(344, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 54
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCerrar.Image = Global.RenreRo.net.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(0, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 53
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmConfCloud
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 333)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkSincronizarVentas)
        Me.Controls.Add(Me.chkSincronizarProveedores)
        Me.Controls.Add(Me.chkSincronizarClientes)
        Me.Controls.Add(Me.chkSincronizarCxP)
        Me.Controls.Add(Me.chkSincronizarPOS)
        Me.Controls.Add(Me.chkSincronizarCxC)
        Me.Controls.Add(Me.chkSincronizarInve)
        Me.Controls.Add(Me.radNo)
        Me.Controls.Add(Me.radSi)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmConfCloud"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración Inicial [Nube] 9/10"
        Me.TopMost = True
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radNo As System.Windows.Forms.RadioButton
    Friend WithEvents radSi As System.Windows.Forms.RadioButton
    Friend WithEvents chkSincronizarProveedores As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarClientes As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarCxP As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarPOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarCxC As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarInve As System.Windows.Forms.CheckBox
    Friend WithEvents chkSincronizarVentas As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
