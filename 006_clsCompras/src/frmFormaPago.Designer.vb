<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormaPago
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
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grpContado = New System.Windows.Forms.GroupBox()
        Me.txtDesctoCont = New ClassLibrary1.UserControl1()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.optContado = New System.Windows.Forms.RadioButton()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.optAfectaCxC = New System.Windows.Forms.RadioButton()
        Me.Panel2.SuspendLayout()
        Me.grpContado.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(152, 45)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(96, 20)
        Me.txtTotal.TabIndex = 84
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTotal.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Total a Pagar CONTADO"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 154)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(440, 25)
        Me.Panel2.TabIndex = 92
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(246, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(343, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 25)
        Me.btnCerrar.TabIndex = 54
        Me.btnCerrar.Text = "&Cancelar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grpContado
        '
        Me.grpContado.Controls.Add(Me.txtTotal)
        Me.grpContado.Controls.Add(Me.Label1)
        Me.grpContado.Controls.Add(Me.txtDesctoCont)
        Me.grpContado.Controls.Add(Me.Label20)
        Me.grpContado.Location = New System.Drawing.Point(148, 51)
        Me.grpContado.Name = "grpContado"
        Me.grpContado.Size = New System.Drawing.Size(267, 84)
        Me.grpContado.TabIndex = 93
        Me.grpContado.TabStop = False
        Me.grpContado.Visible = False
        '
        'txtDesctoCont
        '
        Me.txtDesctoCont.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoCont.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoCont.ButtonVisible = False
        Me.txtDesctoCont.Enabled = False
        Me.txtDesctoCont.Fecha = New Date(CType(0, Long))
        Me.txtDesctoCont.Hora = Nothing
        Me.txtDesctoCont.Location = New System.Drawing.Point(152, 19)
        Me.txtDesctoCont.MaxCaracteres = 16
        Me.txtDesctoCont.Name = "txtDesctoCont"
        Me.txtDesctoCont.Oracion = False
        Me.txtDesctoCont.Password = False
        Me.txtDesctoCont.Size = New System.Drawing.Size(32, 20)
        Me.txtDesctoCont.TabIndex = 82
        Me.txtDesctoCont.Texto = Nothing
        Me.txtDesctoCont.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtDesctoCont.Valor = 0.0R
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(102, 13)
        Me.Label20.TabIndex = 81
        Me.Label20.Text = "Descuento Contado"
        '
        'optContado
        '
        Me.optContado.AutoSize = True
        Me.optContado.Location = New System.Drawing.Point(15, 65)
        Me.optContado.Name = "optContado"
        Me.optContado.Size = New System.Drawing.Size(119, 17)
        Me.optContado.TabIndex = 91
        Me.optContado.Text = "Compra de Contado"
        Me.optContado.UseVisualStyleBackColor = True
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocumento.Location = New System.Drawing.Point(12, 8)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(63, 20)
        Me.lblDocumento.TabIndex = 94
        Me.lblDocumento.Text = "Label2"
        '
        'optAfectaCxC
        '
        Me.optAfectaCxC.AutoSize = True
        Me.optAfectaCxC.Location = New System.Drawing.Point(15, 95)
        Me.optAfectaCxC.Name = "optAfectaCxC"
        Me.optAfectaCxC.Size = New System.Drawing.Size(106, 17)
        Me.optAfectaCxC.TabIndex = 90
        Me.optAfectaCxC.Text = "Compra a Crédito"
        Me.optAfectaCxC.UseVisualStyleBackColor = True
        '
        'frmFormaPago
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(440, 179)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.grpContado)
        Me.Controls.Add(Me.optContado)
        Me.Controls.Add(Me.lblDocumento)
        Me.Controls.Add(Me.optAfectaCxC)
        Me.Name = "frmFormaPago"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Forma de Compra"
        Me.Panel2.ResumeLayout(False)
        Me.grpContado.ResumeLayout(False)
        Me.grpContado.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grpContado As System.Windows.Forms.GroupBox
    Friend WithEvents txtDesctoCont As ClassLibrary1.UserControl1
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents optContado As System.Windows.Forms.RadioButton
    Friend WithEvents lblDocumento As System.Windows.Forms.Label
    Friend WithEvents optAfectaCxC As System.Windows.Forms.RadioButton
End Class
