<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoNC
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
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optTodas = New System.Windows.Forms.RadioButton()
        Me.optPendientes = New System.Windows.Forms.RadioButton()
        Me.optSelladas = New System.Windows.Forms.RadioButton()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(0, 35)
        Me.grid.Margin = New System.Windows.Forms.Padding(5)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(858, 535)
        Me.grid.TabIndex = 60
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 570)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(858, 24)
        Me.Panel2.TabIndex = 58
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.btnCancelar)
        Me.Panel4.Controls.Add(Me.txtCliente)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.btnRefresh)
        Me.Panel4.Controls.Add(Me.optTodas)
        Me.Panel4.Controls.Add(Me.optPendientes)
        Me.Panel4.Controls.Add(Me.optSelladas)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(858, 35)
        Me.Panel4.TabIndex = 59
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(59, 10)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(87, 20)
        Me.txtCliente.TabIndex = 55
        Me.txtCliente.Texto = "TODOS"
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtCliente.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Cliente"
        '
        'optTodas
        '
        Me.optTodas.AutoSize = True
        Me.optTodas.Location = New System.Drawing.Point(426, 10)
        Me.optTodas.Name = "optTodas"
        Me.optTodas.Size = New System.Drawing.Size(55, 17)
        Me.optTodas.TabIndex = 0
        Me.optTodas.Text = "Todas"
        Me.optTodas.UseVisualStyleBackColor = True
        '
        'optPendientes
        '
        Me.optPendientes.AutoSize = True
        Me.optPendientes.Location = New System.Drawing.Point(301, 10)
        Me.optPendientes.Name = "optPendientes"
        Me.optPendientes.Size = New System.Drawing.Size(119, 17)
        Me.optPendientes.TabIndex = 0
        Me.optPendientes.Text = "Pendientes de Sello"
        Me.optPendientes.UseVisualStyleBackColor = True
        '
        'optSelladas
        '
        Me.optSelladas.AutoSize = True
        Me.optSelladas.Checked = True
        Me.optSelladas.Location = New System.Drawing.Point(230, 10)
        Me.optSelladas.Name = "optSelladas"
        Me.optSelladas.Size = New System.Drawing.Size(65, 17)
        Me.optSelladas.TabIndex = 0
        Me.optSelladas.TabStop = True
        Me.optSelladas.Text = "Selladas"
        Me.optSelladas.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsReportesCxC.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(761, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Image = Global.clsReportesCxC.My.Resources.Resources._error
        Me.btnCancelar.Location = New System.Drawing.Point(659, 8)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(42, 23)
        Me.btnCancelar.TabIndex = 56
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = Global.clsReportesCxC.My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.Location = New System.Drawing.Point(611, 7)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(42, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'frmListadoNC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(858, 594)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frmListadoNC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Notas de Crédito"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents optTodas As System.Windows.Forms.RadioButton
    Friend WithEvents optPendientes As System.Windows.Forms.RadioButton
    Friend WithEvents optSelladas As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
