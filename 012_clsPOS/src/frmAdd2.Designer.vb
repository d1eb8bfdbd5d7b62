<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdd2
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
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.lblCuantos = New System.Windows.Forms.Label()
        Me.strLinea = New System.Windows.Forms.Label()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.PanelTodos = New System.Windows.Forms.Panel()
        Me.panelTop.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.DimGray
        Me.panelTop.Controls.Add(Me.lblCuantos)
        Me.panelTop.Controls.Add(Me.strLinea)
        Me.panelTop.Controls.Add(Me.btnMuestra)
        Me.panelTop.Controls.Add(Me.lblPrecio)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(938, 56)
        Me.panelTop.TabIndex = 18
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCuantos.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuantos.ForeColor = System.Drawing.Color.Snow
        Me.lblCuantos.Location = New System.Drawing.Point(898, 0)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(40, 42)
        Me.lblCuantos.TabIndex = 97
        Me.lblCuantos.Text = "0"
        '
        'strLinea
        '
        Me.strLinea.AutoSize = True
        Me.strLinea.Font = New System.Drawing.Font("Arial", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.strLinea.ForeColor = System.Drawing.Color.White
        Me.strLinea.Location = New System.Drawing.Point(409, 7)
        Me.strLinea.Name = "strLinea"
        Me.strLinea.Size = New System.Drawing.Size(116, 42)
        Me.strLinea.TabIndex = 87
        Me.strLinea.Text = "Linea"
        Me.strLinea.Visible = False
        '
        'btnMuestra
        '
        Me.btnMuestra.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMuestra.Location = New System.Drawing.Point(0, 0)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(111, 56)
        Me.btnMuestra.TabIndex = 26
        Me.btnMuestra.Text = "Muestra"
        Me.btnMuestra.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMuestra.UseVisualStyleBackColor = True
        Me.btnMuestra.Visible = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.ForeColor = System.Drawing.Color.White
        Me.lblPrecio.Location = New System.Drawing.Point(182, 38)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(76, 20)
        Me.lblPrecio.TabIndex = 6
        Me.lblPrecio.Text = "PRECIO"
        Me.lblPrecio.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DimGray
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.btnSig)
        Me.Panel2.Controls.Add(Me.btnAnt)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 672)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(938, 50)
        Me.Panel2.TabIndex = 38
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources._1370831291_close
        Me.Button1.Location = New System.Drawing.Point(850, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 50)
        Me.Button1.TabIndex = 107
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.solo_brirerix3
        Me.PictureBox2.Location = New System.Drawing.Point(356, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(271, 39)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 106
        Me.PictureBox2.TabStop = False
        '
        'btnSig
        '
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSig.Enabled = False
        Me.btnSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSig.Image = My.Resources.Resources.forward1
        Me.btnSig.Location = New System.Drawing.Point(161, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(161, 50)
        Me.btnSig.TabIndex = 2
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSig.UseVisualStyleBackColor = True
        '
        'btnAnt
        '
        Me.btnAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnt.Enabled = False
        Me.btnAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnt.Image = My.Resources.Resources.back2
        Me.btnAnt.Location = New System.Drawing.Point(0, 0)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(161, 50)
        Me.btnAnt.TabIndex = 1
        Me.btnAnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAnt.UseVisualStyleBackColor = True
        '
        'PanelTodos
        '
        Me.PanelTodos.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PanelTodos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTodos.Location = New System.Drawing.Point(0, 56)
        Me.PanelTodos.Name = "PanelTodos"
        Me.PanelTodos.Size = New System.Drawing.Size(938, 616)
        Me.PanelTodos.TabIndex = 39
        '
        'frmAdd2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(938, 722)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelTodos)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frmAdd2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
    Friend WithEvents strLinea As System.Windows.Forms.Label
    Friend WithEvents btnMuestra As System.Windows.Forms.Button
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents PanelTodos As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
