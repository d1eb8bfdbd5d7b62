<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrecios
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
        Me.btnCertificado = New System.Windows.Forms.Button
        Me.txtRutaBDs = New ClassLibrary1.UserControl1
        Me.Label30 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lblCont = New System.Windows.Forms.Label
        Me.pBar = New System.Windows.Forms.ProgressBar
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCertificado
        '
        Me.btnCertificado.Location = New System.Drawing.Point(511, 34)
        Me.btnCertificado.Name = "btnCertificado"
        Me.btnCertificado.Size = New System.Drawing.Size(21, 20)
        Me.btnCertificado.TabIndex = 73
        Me.btnCertificado.Text = "..."
        Me.btnCertificado.UseVisualStyleBackColor = True
        '
        'txtRutaBDs
        '
        Me.txtRutaBDs.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRutaBDs.BackColor = System.Drawing.SystemColors.Control
        Me.txtRutaBDs.ButtonVisible = False
        Me.txtRutaBDs.Fecha = New Date(CType(0, Long))
        Me.txtRutaBDs.Hora = Nothing
        Me.txtRutaBDs.Location = New System.Drawing.Point(25, 34)
        Me.txtRutaBDs.MaxCaracteres = 16
        Me.txtRutaBDs.Name = "txtRutaBDs"
        Me.txtRutaBDs.Oracion = False
        Me.txtRutaBDs.Password = False
        Me.txtRutaBDs.Size = New System.Drawing.Size(486, 20)
        Me.txtRutaBDs.TabIndex = 72
        Me.txtRutaBDs.Texto = Nothing
        Me.txtRutaBDs.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Character
        Me.txtRutaBDs.Valor = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(27, 14)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(129, 13)
        Me.Label30.TabIndex = 71
        Me.Label30.Text = "Ruta de la Base de Datos"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnAceptar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 166)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(600, 24)
        Me.Panel4.TabIndex = 74
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(406, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(503, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblCont
        '
        Me.lblCont.AutoSize = True
        Me.lblCont.Location = New System.Drawing.Point(19, 134)
        Me.lblCont.Name = "lblCont"
        Me.lblCont.Size = New System.Drawing.Size(39, 13)
        Me.lblCont.TabIndex = 75
        Me.lblCont.Text = "Label1"
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(406, 134)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(182, 23)
        Me.pBar.TabIndex = 89
        '
        'frmPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 190)
        Me.ControlBox = False
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.lblCont)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.btnCertificado)
        Me.Controls.Add(Me.txtRutaBDs)
        Me.Controls.Add(Me.Label30)
        Me.Name = "frmPrecios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Actualización de Precios"
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCertificado As System.Windows.Forms.Button
    Friend WithEvents txtRutaBDs As ClassLibrary1.UserControl1
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblCont As System.Windows.Forms.Label
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
End Class
