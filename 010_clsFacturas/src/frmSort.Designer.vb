<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSort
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
        Me.radUbicacionDescripcion = New System.Windows.Forms.RadioButton()
        Me.radUbicacionCodigo = New System.Windows.Forms.RadioButton()
        Me.radLineaDescripcion = New System.Windows.Forms.RadioButton()
        Me.radLineaCodigo = New System.Windows.Forms.RadioButton()
        Me.radDescripcion = New System.Windows.Forms.RadioButton()
        Me.radCodigo = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'radUbicacionDescripcion
        '
        Me.radUbicacionDescripcion.AutoSize = True
        Me.radUbicacionDescripcion.Location = New System.Drawing.Point(12, 127)
        Me.radUbicacionDescripcion.Name = "radUbicacionDescripcion"
        Me.radUbicacionDescripcion.Size = New System.Drawing.Size(242, 17)
        Me.radUbicacionDescripcion.TabIndex = 5
        Me.radUbicacionDescripcion.Text = "Ordenadas por Ubicación y luego Descripción"
        Me.radUbicacionDescripcion.UseVisualStyleBackColor = True
        '
        'radUbicacionCodigo
        '
        Me.radUbicacionCodigo.AutoSize = True
        Me.radUbicacionCodigo.Location = New System.Drawing.Point(12, 104)
        Me.radUbicacionCodigo.Name = "radUbicacionCodigo"
        Me.radUbicacionCodigo.Size = New System.Drawing.Size(219, 17)
        Me.radUbicacionCodigo.TabIndex = 4
        Me.radUbicacionCodigo.Text = "Ordenadas por Ubicación y luego Código"
        Me.radUbicacionCodigo.UseVisualStyleBackColor = True
        '
        'radLineaDescripcion
        '
        Me.radLineaDescripcion.AutoSize = True
        Me.radLineaDescripcion.Location = New System.Drawing.Point(12, 81)
        Me.radLineaDescripcion.Name = "radLineaDescripcion"
        Me.radLineaDescripcion.Size = New System.Drawing.Size(238, 17)
        Me.radLineaDescripcion.TabIndex = 3
        Me.radLineaDescripcion.Text = "Ordenadas por Linea y luego por Descripción"
        Me.radLineaDescripcion.UseVisualStyleBackColor = True
        '
        'radLineaCodigo
        '
        Me.radLineaCodigo.AutoSize = True
        Me.radLineaCodigo.Location = New System.Drawing.Point(12, 58)
        Me.radLineaCodigo.Name = "radLineaCodigo"
        Me.radLineaCodigo.Size = New System.Drawing.Size(197, 17)
        Me.radLineaCodigo.TabIndex = 2
        Me.radLineaCodigo.Text = "Ordenadas por Linea y luego Código"
        Me.radLineaCodigo.UseVisualStyleBackColor = True
        '
        'radDescripcion
        '
        Me.radDescripcion.AutoSize = True
        Me.radDescripcion.Location = New System.Drawing.Point(12, 35)
        Me.radDescripcion.Name = "radDescripcion"
        Me.radDescripcion.Size = New System.Drawing.Size(154, 17)
        Me.radDescripcion.TabIndex = 1
        Me.radDescripcion.Text = "Ordenadas por Descripción"
        Me.radDescripcion.UseVisualStyleBackColor = True
        '
        'radCodigo
        '
        Me.radCodigo.AutoSize = True
        Me.radCodigo.Checked = True
        Me.radCodigo.Location = New System.Drawing.Point(12, 12)
        Me.radCodigo.Name = "radCodigo"
        Me.radCodigo.Size = New System.Drawing.Size(131, 17)
        Me.radCodigo.TabIndex = 0
        Me.radCodigo.TabStop = True
        Me.radCodigo.Text = "Ordenadas por Código"
        Me.radCodigo.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 173)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(291, 25)
        Me.Panel2.TabIndex = 88
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsFacturas.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(97, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 25)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsFacturas.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(194, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 25)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cancelar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmSort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(291, 198)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.radUbicacionDescripcion)
        Me.Controls.Add(Me.radUbicacionCodigo)
        Me.Controls.Add(Me.radLineaDescripcion)
        Me.Controls.Add(Me.radLineaCodigo)
        Me.Controls.Add(Me.radDescripcion)
        Me.Controls.Add(Me.radCodigo)
        Me.Name = "frmSort"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ordenar partidas por"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents radUbicacionDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents radUbicacionCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents radLineaDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents radLineaCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents radDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents radCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
