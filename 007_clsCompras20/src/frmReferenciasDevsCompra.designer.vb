<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenciasDevsCompra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReferenciasDevsCompra))
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.chkSaldadas = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.txtNombreProveedor = New ClassLibrary1.UserControl1()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(471, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'chkSaldadas
        '
        Me.chkSaldadas.AutoSize = True
        Me.chkSaldadas.Checked = True
        Me.chkSaldadas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaldadas.Location = New System.Drawing.Point(553, 12)
        Me.chkSaldadas.Name = "chkSaldadas"
        Me.chkSaldadas.Size = New System.Drawing.Size(108, 17)
        Me.chkSaldadas.TabIndex = 89
        Me.chkSaldadas.Text = "Mostrar Saldadas"
        Me.chkSaldadas.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.chkSaldadas)
        Me.Panel2.Controls.Add(Me.btnRefresh)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.txtProveedor)
        Me.Panel2.Controls.Add(Me.txtNombreProveedor)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(665, 71)
        Me.Panel2.TabIndex = 96
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(552, 32)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(23, 23)
        Me.btnRefresh.TabIndex = 88
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 84
        Me.Label11.Text = "Proveedor"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.Azul = False
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Enabled = False
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(68, 34)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedor.TabIndex = 83
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtProveedor.Valor = 0R
        '
        'txtNombreProveedor
        '
        Me.txtNombreProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreProveedor.Azul = False
        Me.txtNombreProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreProveedor.Bloqueado = False
        Me.txtNombreProveedor.ButtonVisible = False
        Me.txtNombreProveedor.Enabled = False
        Me.txtNombreProveedor.Fecha = New Date(CType(0, Long))
        Me.txtNombreProveedor.Hora = Nothing
        Me.txtNombreProveedor.Location = New System.Drawing.Point(169, 34)
        Me.txtNombreProveedor.MaxCaracteres = 16
        Me.txtNombreProveedor.Name = "txtNombreProveedor"
        Me.txtNombreProveedor.Oracion = False
        Me.txtNombreProveedor.Password = False
        Me.txtNombreProveedor.PoderEscribir = True
        Me.txtNombreProveedor.Rojo = False
        Me.txtNombreProveedor.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreProveedor.TabIndex = 82
        Me.txtNombreProveedor.Texto = ""
        Me.txtNombreProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtNombreProveedor.Valor = 0R
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(568, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 393)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(665, 24)
        Me.Panel1.TabIndex = 95
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(0, 71)
        Me.Grid.Margin = New System.Windows.Forms.Padding(5)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(665, 322)
        Me.Grid.TabIndex = 98
        '
        'frmReferenciasDevsCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(665, 417)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmReferenciasDevsCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de compras"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents chkSaldadas As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreProveedor As ClassLibrary1.UserControl1
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
End Class
