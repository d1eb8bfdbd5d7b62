<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfCxP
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
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.radNo = New System.Windows.Forms.RadioButton
        Me.radSi = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.radConsecutivo = New System.Windows.Forms.RadioButton
        Me.radProveedor = New System.Windows.Forms.RadioButton
        Me.panelCxP = New System.Windows.Forms.Panel
        Me.Panel2.SuspendLayout()
        Me.panelCxP.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 215)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(458, 24)
        Me.Panel2.TabIndex = 38
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(0, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 53
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(361, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "Actual"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'radNo
        '
        Me.radNo.AutoSize = True
        Me.radNo.Location = New System.Drawing.Point(15, 97)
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
        Me.radSi.Location = New System.Drawing.Point(15, 74)
        Me.radSi.Name = "radSi"
        Me.radSi.Size = New System.Drawing.Size(34, 17)
        Me.radSi.TabIndex = 1
        Me.radSi.TabStop = True
        Me.radSi.Text = "Si"
        Me.radSi.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "En el modulo de compras, ¿Manejar Cuentas por Pagar (CxP)?"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "La referencia a CxP sera:"
        '
        'radConsecutivo
        '
        Me.radConsecutivo.AutoSize = True
        Me.radConsecutivo.Checked = True
        Me.radConsecutivo.Location = New System.Drawing.Point(12, 43)
        Me.radConsecutivo.Name = "radConsecutivo"
        Me.radConsecutivo.Size = New System.Drawing.Size(128, 17)
        Me.radConsecutivo.TabIndex = 6
        Me.radConsecutivo.TabStop = True
        Me.radConsecutivo.Text = "Consecutivo Compras"
        Me.radConsecutivo.UseVisualStyleBackColor = True
        '
        'radProveedor
        '
        Me.radProveedor.AutoSize = True
        Me.radProveedor.Location = New System.Drawing.Point(12, 26)
        Me.radProveedor.Name = "radProveedor"
        Me.radProveedor.Size = New System.Drawing.Size(314, 17)
        Me.radProveedor.TabIndex = 5
        Me.radProveedor.Text = "Referencia del  Proveedor (Número de factura del proveedor)"
        Me.radProveedor.UseVisualStyleBackColor = True
        '
        'panelCxP
        '
        Me.panelCxP.Controls.Add(Me.radProveedor)
        Me.panelCxP.Controls.Add(Me.Label2)
        Me.panelCxP.Controls.Add(Me.radConsecutivo)
        Me.panelCxP.Location = New System.Drawing.Point(12, 135)
        Me.panelCxP.Name = "panelCxP"
        Me.panelCxP.Size = New System.Drawing.Size(387, 74)
        Me.panelCxP.TabIndex = 3
        Me.panelCxP.Visible = False
        '
        'frmConfCxP
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelCxP)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.radNo)
        Me.Controls.Add(Me.radSi)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmConfCxP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración Inicial [CxP] 6/10"
        Me.TopMost = True
        Me.Panel2.ResumeLayout(False)
        Me.panelCxP.ResumeLayout(False)
        Me.panelCxP.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents radNo As System.Windows.Forms.RadioButton
    Friend WithEvents radSi As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radConsecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents radProveedor As System.Windows.Forms.RadioButton
    Friend WithEvents panelCxP As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
