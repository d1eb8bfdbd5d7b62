<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuSincronizacionSAPy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuSincronizacionSAPy))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnExistencias = New System.Windows.Forms.Button()
        Me.btnSincronizarCxP = New System.Windows.Forms.Button()
        Me.btnProveedores = New System.Windows.Forms.Button()
        Me.btnSincronizarCxC = New System.Windows.Forms.Button()
        Me.btnClientes = New System.Windows.Forms.Button()
        Me.btnInventario = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 24)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Catálo de Inventario y Existencias"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(189, 24)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Proveedores y CxP"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 24)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "Clientes y CxC"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 487)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(405, 24)
        Me.Panel1.TabIndex = 105
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(308, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Menu_Sync1
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(400, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 112
        Me.PictureBox1.TabStop = False
        '
        'btnExistencias
        '
        Me.btnExistencias.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExistencias.Image = CType(resources.GetObject("btnExistencias.Image"), System.Drawing.Image)
        Me.btnExistencias.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExistencias.Location = New System.Drawing.Point(208, 125)
        Me.btnExistencias.Name = "btnExistencias"
        Me.btnExistencias.Size = New System.Drawing.Size(174, 51)
        Me.btnExistencias.TabIndex = 111
        Me.btnExistencias.Text = "Enviar Existencias"
        Me.btnExistencias.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExistencias.UseVisualStyleBackColor = True
        '
        'btnSincronizarCxP
        '
        Me.btnSincronizarCxP.Image = CType(resources.GetObject("btnSincronizarCxP.Image"), System.Drawing.Image)
        Me.btnSincronizarCxP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSincronizarCxP.Location = New System.Drawing.Point(208, 345)
        Me.btnSincronizarCxP.Name = "btnSincronizarCxP"
        Me.btnSincronizarCxP.Size = New System.Drawing.Size(174, 51)
        Me.btnSincronizarCxP.TabIndex = 107
        Me.btnSincronizarCxP.Text = "Sincronizar CxP"
        Me.btnSincronizarCxP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSincronizarCxP.UseVisualStyleBackColor = True
        '
        'btnProveedores
        '
        Me.btnProveedores.Image = CType(resources.GetObject("btnProveedores.Image"), System.Drawing.Image)
        Me.btnProveedores.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProveedores.Location = New System.Drawing.Point(28, 345)
        Me.btnProveedores.Name = "btnProveedores"
        Me.btnProveedores.Size = New System.Drawing.Size(174, 51)
        Me.btnProveedores.TabIndex = 106
        Me.btnProveedores.Text = "Sincronizar Proveedores"
        Me.btnProveedores.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProveedores.UseVisualStyleBackColor = True
        '
        'btnSincronizarCxC
        '
        Me.btnSincronizarCxC.Image = CType(resources.GetObject("btnSincronizarCxC.Image"), System.Drawing.Image)
        Me.btnSincronizarCxC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSincronizarCxC.Location = New System.Drawing.Point(208, 235)
        Me.btnSincronizarCxC.Name = "btnSincronizarCxC"
        Me.btnSincronizarCxC.Size = New System.Drawing.Size(174, 51)
        Me.btnSincronizarCxC.TabIndex = 104
        Me.btnSincronizarCxC.Text = "Sincronizar CxC"
        Me.btnSincronizarCxC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSincronizarCxC.UseVisualStyleBackColor = True
        '
        'btnClientes
        '
        Me.btnClientes.Image = CType(resources.GetObject("btnClientes.Image"), System.Drawing.Image)
        Me.btnClientes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClientes.Location = New System.Drawing.Point(28, 235)
        Me.btnClientes.Name = "btnClientes"
        Me.btnClientes.Size = New System.Drawing.Size(174, 51)
        Me.btnClientes.TabIndex = 103
        Me.btnClientes.Text = "Sincronizar Clientes"
        Me.btnClientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClientes.UseVisualStyleBackColor = True
        '
        'btnInventario
        '
        Me.btnInventario.Image = CType(resources.GetObject("btnInventario.Image"), System.Drawing.Image)
        Me.btnInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInventario.Location = New System.Drawing.Point(28, 125)
        Me.btnInventario.Name = "btnInventario"
        Me.btnInventario.Size = New System.Drawing.Size(174, 51)
        Me.btnInventario.TabIndex = 102
        Me.btnInventario.Text = "Catálogo de Inventario"
        Me.btnInventario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInventario.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.new_splash2015
        Me.PictureBox2.Location = New System.Drawing.Point(28, 414)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(347, 55)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 113
        Me.PictureBox2.TabStop = False
        '
        'frmMenuSincronizacionSAPy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(405, 511)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnExistencias)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSincronizarCxP)
        Me.Controls.Add(Me.btnProveedores)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSincronizarCxC)
        Me.Controls.Add(Me.btnClientes)
        Me.Controls.Add(Me.btnInventario)
        Me.Name = "frmMenuSincronizacionSAPy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronización en la Nube"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnExistencias As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSincronizarCxP As System.Windows.Forms.Button
    Friend WithEvents btnProveedores As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSincronizarCxC As System.Windows.Forms.Button
    Friend WithEvents btnClientes As System.Windows.Forms.Button
    Friend WithEvents btnInventario As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
