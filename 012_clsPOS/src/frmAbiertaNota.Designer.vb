<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbierta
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lblTxt1 = New System.Windows.Forms.Label
        Me.txtReferencia = New ClassLibrary1.UserControl1
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 93)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(453, 24)
        Me.Panel1.TabIndex = 142
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(259, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(356, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblTxt1
        '
        Me.lblTxt1.AutoSize = True
        Me.lblTxt1.Location = New System.Drawing.Point(12, 33)
        Me.lblTxt1.Name = "lblTxt1"
        Me.lblTxt1.Size = New System.Drawing.Size(59, 13)
        Me.lblTxt1.TabIndex = 0
        Me.lblTxt1.Text = "Referencia"
        Me.lblTxt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.BackColor = System.Drawing.Color.DarkGray
        Me.txtReferencia.Bloqueado = False
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(15, 49)
        Me.txtReferencia.MaxCaracteres = 0
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.Size = New System.Drawing.Size(426, 20)
        Me.txtReferencia.TabIndex = 1
        Me.txtReferencia.Texto = Nothing
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtReferencia.Valor = 0
        '
        'frmAbierta
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(453, 117)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTxt1)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmAbierta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rereferencia de la nota"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblTxt1 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
End Class
