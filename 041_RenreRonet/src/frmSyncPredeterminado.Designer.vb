<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSync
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
        Me.chkInventario = New System.Windows.Forms.CheckBox()
        Me.chkCadaInv = New System.Windows.Forms.CheckBox()
        Me.chkCadaExist = New System.Windows.Forms.CheckBox()
        Me.chkExistencias = New System.Windows.Forms.CheckBox()
        Me.chkCadaCliente = New System.Windows.Forms.CheckBox()
        Me.chkClientes = New System.Windows.Forms.CheckBox()
        Me.chkCadaCxC = New System.Windows.Forms.CheckBox()
        Me.chkCxC = New System.Windows.Forms.CheckBox()
        Me.chkCadaProveedor = New System.Windows.Forms.CheckBox()
        Me.chkProveedores = New System.Windows.Forms.CheckBox()
        Me.chkCadaCxP = New System.Windows.Forms.CheckBox()
        Me.chkCxP = New System.Windows.Forms.CheckBox()
        Me.chkCadaCorte = New System.Windows.Forms.CheckBox()
        Me.chkCortes = New System.Windows.Forms.CheckBox()
        Me.lblClientes = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCxC = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkInventario
        '
        Me.chkInventario.AutoSize = True
        Me.chkInventario.Location = New System.Drawing.Point(26, 28)
        Me.chkInventario.Name = "chkInventario"
        Me.chkInventario.Size = New System.Drawing.Size(78, 17)
        Me.chkInventario.TabIndex = 1
        Me.chkInventario.Text = "Sincronizar"
        Me.chkInventario.UseVisualStyleBackColor = True
        '
        'chkCadaInv
        '
        Me.chkCadaInv.AutoSize = True
        Me.chkCadaInv.Enabled = False
        Me.chkCadaInv.Location = New System.Drawing.Point(155, 28)
        Me.chkCadaInv.Name = "chkCadaInv"
        Me.chkCadaInv.Size = New System.Drawing.Size(181, 17)
        Me.chkCadaInv.TabIndex = 2
        Me.chkCadaInv.Text = "Sincronizar en cada Alta/Edición"
        Me.chkCadaInv.UseVisualStyleBackColor = True
        Me.chkCadaInv.Visible = False
        '
        'chkCadaExist
        '
        Me.chkCadaExist.AutoSize = True
        Me.chkCadaExist.Enabled = False
        Me.chkCadaExist.Location = New System.Drawing.Point(155, 88)
        Me.chkCadaExist.Name = "chkCadaExist"
        Me.chkCadaExist.Size = New System.Drawing.Size(185, 17)
        Me.chkCadaExist.TabIndex = 5
        Me.chkCadaExist.Text = "Sincronizar en cada actualización"
        Me.chkCadaExist.UseVisualStyleBackColor = True
        '
        'chkExistencias
        '
        Me.chkExistencias.AutoSize = True
        Me.chkExistencias.Location = New System.Drawing.Point(26, 88)
        Me.chkExistencias.Name = "chkExistencias"
        Me.chkExistencias.Size = New System.Drawing.Size(78, 17)
        Me.chkExistencias.TabIndex = 4
        Me.chkExistencias.Text = "Sincronizar"
        Me.chkExistencias.UseVisualStyleBackColor = True
        '
        'chkCadaCliente
        '
        Me.chkCadaCliente.AutoSize = True
        Me.chkCadaCliente.Enabled = False
        Me.chkCadaCliente.Location = New System.Drawing.Point(155, 161)
        Me.chkCadaCliente.Name = "chkCadaCliente"
        Me.chkCadaCliente.Size = New System.Drawing.Size(181, 17)
        Me.chkCadaCliente.TabIndex = 8
        Me.chkCadaCliente.Text = "Sincronizar en cada Alta/Edición"
        Me.chkCadaCliente.UseVisualStyleBackColor = True
        '
        'chkClientes
        '
        Me.chkClientes.AutoSize = True
        Me.chkClientes.Location = New System.Drawing.Point(26, 161)
        Me.chkClientes.Name = "chkClientes"
        Me.chkClientes.Size = New System.Drawing.Size(78, 17)
        Me.chkClientes.TabIndex = 7
        Me.chkClientes.Text = "Sincronizar"
        Me.chkClientes.UseVisualStyleBackColor = True
        '
        'chkCadaCxC
        '
        Me.chkCadaCxC.AutoSize = True
        Me.chkCadaCxC.Enabled = False
        Me.chkCadaCxC.Location = New System.Drawing.Point(155, 225)
        Me.chkCadaCxC.Name = "chkCadaCxC"
        Me.chkCadaCxC.Size = New System.Drawing.Size(176, 17)
        Me.chkCadaCxC.TabIndex = 11
        Me.chkCadaCxC.Text = "Sincronizar en cada movimiento"
        Me.chkCadaCxC.UseVisualStyleBackColor = True
        '
        'chkCxC
        '
        Me.chkCxC.AutoSize = True
        Me.chkCxC.Location = New System.Drawing.Point(26, 225)
        Me.chkCxC.Name = "chkCxC"
        Me.chkCxC.Size = New System.Drawing.Size(78, 17)
        Me.chkCxC.TabIndex = 10
        Me.chkCxC.Text = "Sincronizar"
        Me.chkCxC.UseVisualStyleBackColor = True
        '
        'chkCadaProveedor
        '
        Me.chkCadaProveedor.AutoSize = True
        Me.chkCadaProveedor.Enabled = False
        Me.chkCadaProveedor.Location = New System.Drawing.Point(155, 286)
        Me.chkCadaProveedor.Name = "chkCadaProveedor"
        Me.chkCadaProveedor.Size = New System.Drawing.Size(181, 17)
        Me.chkCadaProveedor.TabIndex = 14
        Me.chkCadaProveedor.Text = "Sincronizar en cada Alta/Edición"
        Me.chkCadaProveedor.UseVisualStyleBackColor = True
        '
        'chkProveedores
        '
        Me.chkProveedores.AutoSize = True
        Me.chkProveedores.Location = New System.Drawing.Point(26, 286)
        Me.chkProveedores.Name = "chkProveedores"
        Me.chkProveedores.Size = New System.Drawing.Size(78, 17)
        Me.chkProveedores.TabIndex = 13
        Me.chkProveedores.Text = "Sincronizar"
        Me.chkProveedores.UseVisualStyleBackColor = True
        '
        'chkCadaCxP
        '
        Me.chkCadaCxP.AutoSize = True
        Me.chkCadaCxP.Enabled = False
        Me.chkCadaCxP.Location = New System.Drawing.Point(155, 332)
        Me.chkCadaCxP.Name = "chkCadaCxP"
        Me.chkCadaCxP.Size = New System.Drawing.Size(176, 17)
        Me.chkCadaCxP.TabIndex = 17
        Me.chkCadaCxP.Text = "Sincronizar en cada movimiento"
        Me.chkCadaCxP.UseVisualStyleBackColor = True
        '
        'chkCxP
        '
        Me.chkCxP.AutoSize = True
        Me.chkCxP.Location = New System.Drawing.Point(26, 332)
        Me.chkCxP.Name = "chkCxP"
        Me.chkCxP.Size = New System.Drawing.Size(78, 17)
        Me.chkCxP.TabIndex = 16
        Me.chkCxP.Text = "Sincronizar"
        Me.chkCxP.UseVisualStyleBackColor = True
        '
        'chkCadaCorte
        '
        Me.chkCadaCorte.AutoSize = True
        Me.chkCadaCorte.Enabled = False
        Me.chkCadaCorte.Location = New System.Drawing.Point(155, 393)
        Me.chkCadaCorte.Name = "chkCadaCorte"
        Me.chkCadaCorte.Size = New System.Drawing.Size(147, 17)
        Me.chkCadaCorte.TabIndex = 20
        Me.chkCadaCorte.Text = "Sincronizar en cada corte"
        Me.chkCadaCorte.UseVisualStyleBackColor = True
        '
        'chkCortes
        '
        Me.chkCortes.AutoSize = True
        Me.chkCortes.Location = New System.Drawing.Point(26, 393)
        Me.chkCortes.Name = "chkCortes"
        Me.chkCortes.Size = New System.Drawing.Size(78, 17)
        Me.chkCortes.TabIndex = 19
        Me.chkCortes.Text = "Sincronizar"
        Me.chkCortes.UseVisualStyleBackColor = True
        '
        'lblClientes
        '
        Me.lblClientes.AutoSize = True
        Me.lblClientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientes.Location = New System.Drawing.Point(12, 138)
        Me.lblClientes.Name = "lblClientes"
        Me.lblClientes.Size = New System.Drawing.Size(124, 13)
        Me.lblClientes.TabIndex = 6
        Me.lblClientes.Text = "Catálogo de Clientes"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 266)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Proveedores"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Catálogo de Inventario"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Existencias en Inventario"
        '
        'lblCxC
        '
        Me.lblCxC.AutoSize = True
        Me.lblCxC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCxC.Location = New System.Drawing.Point(12, 204)
        Me.lblCxC.Name = "lblCxC"
        Me.lblCxC.Size = New System.Drawing.Size(29, 13)
        Me.lblCxC.TabIndex = 9
        Me.lblCxC.Text = "CxC"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 313)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "CxP"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 373)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Cortes"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 439)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(340, 24)
        Me.Panel1.TabIndex = 68
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.RenreRo.net.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(146, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 21
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.RenreRo.net.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(243, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 22
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 463)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblCxC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblClientes)
        Me.Controls.Add(Me.chkCadaCorte)
        Me.Controls.Add(Me.chkCortes)
        Me.Controls.Add(Me.chkCadaCxP)
        Me.Controls.Add(Me.chkCxP)
        Me.Controls.Add(Me.chkCadaProveedor)
        Me.Controls.Add(Me.chkProveedores)
        Me.Controls.Add(Me.chkCadaCxC)
        Me.Controls.Add(Me.chkCxC)
        Me.Controls.Add(Me.chkCadaCliente)
        Me.Controls.Add(Me.chkClientes)
        Me.Controls.Add(Me.chkCadaExist)
        Me.Controls.Add(Me.chkExistencias)
        Me.Controls.Add(Me.chkCadaInv)
        Me.Controls.Add(Me.chkInventario)
        Me.Name = "frmSync"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opciones de sincronización"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkInventario As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaInv As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaExist As System.Windows.Forms.CheckBox
    Friend WithEvents chkExistencias As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaCliente As System.Windows.Forms.CheckBox
    Friend WithEvents chkClientes As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaCxC As System.Windows.Forms.CheckBox
    Friend WithEvents chkCxC As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaProveedor As System.Windows.Forms.CheckBox
    Friend WithEvents chkProveedores As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaCxP As System.Windows.Forms.CheckBox
    Friend WithEvents chkCxP As System.Windows.Forms.CheckBox
    Friend WithEvents chkCadaCorte As System.Windows.Forms.CheckBox
    Friend WithEvents chkCortes As System.Windows.Forms.CheckBox
    Friend WithEvents lblClientes As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCxC As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
