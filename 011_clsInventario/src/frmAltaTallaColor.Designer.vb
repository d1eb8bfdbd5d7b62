<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAltaTallaColor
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
        Me.txtTallaColor = New ClassLibrary1.UserControl1
        Me.lblTallaColor = New System.Windows.Forms.Label
        Me.txtDescripcion = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.radColores = New System.Windows.Forms.RadioButton
        Me.radTallas = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTallaColor
        '
        Me.txtTallaColor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTallaColor.BackColor = System.Drawing.Color.DarkGray
        Me.txtTallaColor.ButtonVisible = False
        Me.txtTallaColor.Fecha = New Date(CType(0, Long))
        Me.txtTallaColor.Hora = Nothing
        Me.txtTallaColor.Location = New System.Drawing.Point(81, 75)
        Me.txtTallaColor.MaxCaracteres = 2
        Me.txtTallaColor.Name = "txtTallaColor"
        Me.txtTallaColor.Oracion = False
        Me.txtTallaColor.Password = False
        Me.txtTallaColor.Size = New System.Drawing.Size(47, 20)
        Me.txtTallaColor.TabIndex = 3
        Me.txtTallaColor.Texto = Nothing
        Me.txtTallaColor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Combinacion
        Me.txtTallaColor.Valor = 0
        '
        'lblTallaColor
        '
        Me.lblTallaColor.AutoSize = True
        Me.lblTallaColor.Location = New System.Drawing.Point(28, 78)
        Me.lblTallaColor.Name = "lblTallaColor"
        Me.lblTallaColor.Size = New System.Drawing.Size(34, 13)
        Me.lblTallaColor.TabIndex = 2
        Me.lblTallaColor.Text = "Clave"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(81, 110)
        Me.txtDescripcion.MaxCaracteres = 20
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.Size = New System.Drawing.Size(122, 20)
        Me.txtDescripcion.TabIndex = 5
        Me.txtDescripcion.Texto = Nothing
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Combinacion
        Me.txtDescripcion.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Descripción"
        '
        'radColores
        '
        Me.radColores.AutoSize = True
        Me.radColores.Enabled = False
        Me.radColores.Location = New System.Drawing.Point(79, 21)
        Me.radColores.Name = "radColores"
        Me.radColores.Size = New System.Drawing.Size(49, 17)
        Me.radColores.TabIndex = 1
        Me.radColores.Text = "Color"
        Me.radColores.UseVisualStyleBackColor = True
        '
        'radTallas
        '
        Me.radTallas.AutoSize = True
        Me.radTallas.Enabled = False
        Me.radTallas.Location = New System.Drawing.Point(25, 21)
        Me.radTallas.Name = "radTallas"
        Me.radTallas.Size = New System.Drawing.Size(48, 17)
        Me.radTallas.TabIndex = 0
        Me.radTallas.Text = "Talla"
        Me.radTallas.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 161)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 24)
        Me.Panel1.TabIndex = 85
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsInventario.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(90, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsInventario.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(187, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmAltaTallaColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(284, 185)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.radColores)
        Me.Controls.Add(Me.radTallas)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTallaColor)
        Me.Controls.Add(Me.lblTallaColor)
        Me.KeyPreview = True
        Me.Name = "frmAltaTallaColor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alta de Talla/Color"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTallaColor As ClassLibrary1.UserControl1
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radColores As System.Windows.Forms.RadioButton
    Friend WithEvents radTallas As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
