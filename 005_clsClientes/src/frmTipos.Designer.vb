<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipos))
        Me.lstTipos = New System.Windows.Forms.ListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnKittDel = New System.Windows.Forms.Button
        Me.btnKittAdd = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstTipos
        '
        Me.lstTipos.FormattingEnabled = True
        Me.lstTipos.Location = New System.Drawing.Point(11, 8)
        Me.lstTipos.Name = "lstTipos"
        Me.lstTipos.Size = New System.Drawing.Size(212, 212)
        Me.lstTipos.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 233)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(256, 28)
        Me.Panel1.TabIndex = 1
        '
        'btnKittDel
        '
        Me.btnKittDel.Image = CType(resources.GetObject("btnKittDel.Image"), System.Drawing.Image)
        Me.btnKittDel.Location = New System.Drawing.Point(229, 37)
        Me.btnKittDel.Name = "btnKittDel"
        Me.btnKittDel.Size = New System.Drawing.Size(20, 23)
        Me.btnKittDel.TabIndex = 76
        Me.btnKittDel.UseVisualStyleBackColor = True
        '
        'btnKittAdd
        '
        Me.btnKittAdd.Image = CType(resources.GetObject("btnKittAdd.Image"), System.Drawing.Image)
        Me.btnKittAdd.Location = New System.Drawing.Point(229, 8)
        Me.btnKittAdd.Name = "btnKittAdd"
        Me.btnKittAdd.Size = New System.Drawing.Size(20, 23)
        Me.btnKittAdd.TabIndex = 75
        Me.btnKittAdd.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(159, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 28)
        Me.btnCerrar.TabIndex = 39
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmTipos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 261)
        Me.Controls.Add(Me.btnKittDel)
        Me.Controls.Add(Me.btnKittAdd)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstTipos)
        Me.Name = "frmTipos"
        Me.Text = "frmTipos"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstTipos As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnKittDel As System.Windows.Forms.Button
    Friend WithEvents btnKittAdd As System.Windows.Forms.Button
End Class
