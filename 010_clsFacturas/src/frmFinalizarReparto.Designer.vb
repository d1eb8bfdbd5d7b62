<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFinalizarReparto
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GridContenido = New System.Windows.Forms.DataGridView()
        Me.gridFact = New System.Windows.Forms.DataGridView()
        Me.cmdFactura = New System.Windows.Forms.Button()
        Me.btnRem = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtSalida = New ClassLibrary1.UserControl1()
        Me.gridRem = New System.Windows.Forms.DataGridView()
        Me.gridRestantes = New System.Windows.Forms.DataGridView()
        Me.gridMerma = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.GridContenido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridRem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridRestantes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridMerma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 629)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1003, 24)
        Me.Panel1.TabIndex = 103
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(906, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 13)
        Me.Label11.TabIndex = 199
        Me.Label11.Text = "Número de salida"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GridContenido
        '
        Me.GridContenido.AllowUserToAddRows = False
        Me.GridContenido.AllowUserToDeleteRows = False
        Me.GridContenido.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridContenido.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridContenido.Location = New System.Drawing.Point(12, 39)
        Me.GridContenido.Name = "GridContenido"
        Me.GridContenido.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridContenido.Size = New System.Drawing.Size(462, 286)
        Me.GridContenido.TabIndex = 201
        '
        'gridFact
        '
        Me.gridFact.AllowUserToAddRows = False
        Me.gridFact.AllowUserToDeleteRows = False
        Me.gridFact.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFact.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridFact.Location = New System.Drawing.Point(484, 39)
        Me.gridFact.Name = "gridFact"
        Me.gridFact.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridFact.Size = New System.Drawing.Size(507, 140)
        Me.gridFact.TabIndex = 202
        '
        'cmdFactura
        '
        Me.cmdFactura.Location = New System.Drawing.Point(289, 8)
        Me.cmdFactura.Name = "cmdFactura"
        Me.cmdFactura.Size = New System.Drawing.Size(60, 27)
        Me.cmdFactura.TabIndex = 203
        Me.cmdFactura.Text = "Fact"
        Me.cmdFactura.UseVisualStyleBackColor = True
        '
        'btnRem
        '
        Me.btnRem.Location = New System.Drawing.Point(352, 8)
        Me.btnRem.Name = "btnRem"
        Me.btnRem.Size = New System.Drawing.Size(60, 27)
        Me.btnRem.TabIndex = 204
        Me.btnRem.Text = "Rem"
        Me.btnRem.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(416, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 27)
        Me.Button1.TabIndex = 205
        Me.Button1.Text = "Merma"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtSalida
        '
        Me.txtSalida.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSalida.Azul = False
        Me.txtSalida.BackColor = System.Drawing.SystemColors.Control
        Me.txtSalida.Bloqueado = False
        Me.txtSalida.ButtonVisible = False
        Me.txtSalida.Fecha = New Date(CType(0, Long))
        Me.txtSalida.Hora = Nothing
        Me.txtSalida.Location = New System.Drawing.Point(105, 9)
        Me.txtSalida.MaxCaracteres = 16
        Me.txtSalida.Name = "txtSalida"
        Me.txtSalida.Oracion = False
        Me.txtSalida.Password = False
        Me.txtSalida.PoderEscribir = True
        Me.txtSalida.Rojo = False
        Me.txtSalida.Size = New System.Drawing.Size(95, 20)
        Me.txtSalida.TabIndex = 200
        Me.txtSalida.Texto = ""
        Me.txtSalida.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NUMERO
        Me.txtSalida.Valor = 0.0R
        '
        'gridRem
        '
        Me.gridRem.AllowUserToAddRows = False
        Me.gridRem.AllowUserToDeleteRows = False
        Me.gridRem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRem.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridRem.Location = New System.Drawing.Point(484, 185)
        Me.gridRem.Name = "gridRem"
        Me.gridRem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRem.Size = New System.Drawing.Size(507, 140)
        Me.gridRem.TabIndex = 206
        '
        'gridRestantes
        '
        Me.gridRestantes.AllowUserToAddRows = False
        Me.gridRestantes.AllowUserToDeleteRows = False
        Me.gridRestantes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRestantes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridRestantes.Location = New System.Drawing.Point(484, 477)
        Me.gridRestantes.Name = "gridRestantes"
        Me.gridRestantes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRestantes.Size = New System.Drawing.Size(507, 140)
        Me.gridRestantes.TabIndex = 208
        '
        'gridMerma
        '
        Me.gridMerma.AllowUserToAddRows = False
        Me.gridMerma.AllowUserToDeleteRows = False
        Me.gridMerma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridMerma.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridMerma.Location = New System.Drawing.Point(484, 331)
        Me.gridMerma.Name = "gridMerma"
        Me.gridMerma.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridMerma.Size = New System.Drawing.Size(507, 140)
        Me.gridMerma.TabIndex = 207
        '
        'frmFinalizarReparto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 653)
        Me.Controls.Add(Me.gridRestantes)
        Me.Controls.Add(Me.gridMerma)
        Me.Controls.Add(Me.gridRem)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnRem)
        Me.Controls.Add(Me.cmdFactura)
        Me.Controls.Add(Me.gridFact)
        Me.Controls.Add(Me.GridContenido)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtSalida)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmFinalizarReparto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Finalizar reparto"
        Me.Panel1.ResumeLayout(False)
        CType(Me.GridContenido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridRem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridRestantes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridMerma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSalida As ClassLibrary1.UserControl1
    Friend WithEvents GridContenido As System.Windows.Forms.DataGridView
    Friend WithEvents gridFact As System.Windows.Forms.DataGridView
    Friend WithEvents cmdFactura As System.Windows.Forms.Button
    Friend WithEvents btnRem As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents gridRem As System.Windows.Forms.DataGridView
    Friend WithEvents gridRestantes As System.Windows.Forms.DataGridView
    Friend WithEvents gridMerma As System.Windows.Forms.DataGridView
End Class
