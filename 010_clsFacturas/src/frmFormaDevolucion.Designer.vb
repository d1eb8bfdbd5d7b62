<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormaDevolucion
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
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lblConcepto = New System.Windows.Forms.Label
        Me.cboConceptoCxC = New System.Windows.Forms.ComboBox
        Me.optAfectaCxC = New System.Windows.Forms.RadioButton
        Me.optContado = New System.Windows.Forms.RadioButton
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 92)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(422, 25)
        Me.Panel2.TabIndex = 80
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(228, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 25)
        Me.btnAceptar.TabIndex = 55
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(325, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 25)
        Me.btnCerrar.TabIndex = 54
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblConcepto
        '
        Me.lblConcepto.AutoSize = True
        Me.lblConcepto.Location = New System.Drawing.Point(283, 38)
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Size = New System.Drawing.Size(53, 13)
        Me.lblConcepto.TabIndex = 79
        Me.lblConcepto.Text = "Concepto"
        Me.lblConcepto.Visible = False
        '
        'cboConceptoCxC
        '
        Me.cboConceptoCxC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConceptoCxC.FormattingEnabled = True
        Me.cboConceptoCxC.Location = New System.Drawing.Point(286, 54)
        Me.cboConceptoCxC.Name = "cboConceptoCxC"
        Me.cboConceptoCxC.Size = New System.Drawing.Size(121, 21)
        Me.cboConceptoCxC.TabIndex = 78
        Me.cboConceptoCxC.Visible = False
        '
        'optAfectaCxC
        '
        Me.optAfectaCxC.AutoSize = True
        Me.optAfectaCxC.Location = New System.Drawing.Point(33, 53)
        Me.optAfectaCxC.Name = "optAfectaCxC"
        Me.optAfectaCxC.Size = New System.Drawing.Size(213, 17)
        Me.optAfectaCxC.TabIndex = 76
        Me.optAfectaCxC.Text = "Afecta CxC (Crear un Abono por aplicar)"
        Me.optAfectaCxC.UseVisualStyleBackColor = True
        '
        'optContado
        '
        Me.optContado.AutoSize = True
        Me.optContado.Checked = True
        Me.optContado.Location = New System.Drawing.Point(33, 13)
        Me.optContado.Name = "optContado"
        Me.optContado.Size = New System.Drawing.Size(131, 17)
        Me.optContado.TabIndex = 77
        Me.optContado.TabStop = True
        Me.optContado.Text = "Devolución a Contado"
        Me.optContado.UseVisualStyleBackColor = True
        '
        'frmFormaDevolucion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(422, 117)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblConcepto)
        Me.Controls.Add(Me.cboConceptoCxC)
        Me.Controls.Add(Me.optAfectaCxC)
        Me.Controls.Add(Me.optContado)
        Me.Name = "frmFormaDevolucion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aplicar devolución"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblConcepto As System.Windows.Forms.Label
    Friend WithEvents cboConceptoCxC As System.Windows.Forms.ComboBox
    Friend WithEvents optAfectaCxC As System.Windows.Forms.RadioButton
    Friend WithEvents optContado As System.Windows.Forms.RadioButton
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
