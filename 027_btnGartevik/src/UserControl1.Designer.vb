<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.btn = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn
        '
        Me.btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.btn.Location = New System.Drawing.Point(0, 0)
        Me.btn.Name = "btn"
        Me.btn.Size = New System.Drawing.Size(87, 79)
        Me.btn.TabIndex = 5
        Me.btn.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl.ForeColor = System.Drawing.Color.Blue
        Me.lbl.Location = New System.Drawing.Point(0, 79)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(87, 61)
        Me.lbl.TabIndex = 6
        Me.lbl.Text = "s"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UserControl1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.btn)
        Me.Name = "UserControl1"
        Me.Size = New System.Drawing.Size(87, 140)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
End Class
