<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsignación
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboCobrador = New System.Windows.Forms.ComboBox()
        Me.lblRef = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtID = New ClassLibrary1.UserControl1()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(23, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Cobrador"
        '
        'cboCobrador
        '
        Me.cboCobrador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCobrador.FormattingEnabled = True
        Me.cboCobrador.Location = New System.Drawing.Point(79, 12)
        Me.cboCobrador.Name = "cboCobrador"
        Me.cboCobrador.Size = New System.Drawing.Size(121, 21)
        Me.cboCobrador.TabIndex = 8
        '
        'lblRef
        '
        Me.lblRef.AutoSize = True
        Me.lblRef.Enabled = False
        Me.lblRef.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblRef.Location = New System.Drawing.Point(53, 42)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(24, 13)
        Me.lblRef.TabIndex = 9
        Me.lblRef.Text = "Ref"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 491)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(652, 24)
        Me.Panel1.TabIndex = 144
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(472, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(90, 24)
        Me.btnAceptar.TabIndex = 15
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(562, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 24)
        Me.btnCerrar.TabIndex = 18
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Grid.Location = New System.Drawing.Point(0, 65)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(652, 426)
        Me.Grid.TabIndex = 145
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(549, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 146
        Me.Label2.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(583, 35)
        Me.txtTotal.MaxCaracteres = 0
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(66, 20)
        Me.txtTotal.TabIndex = 147
        Me.txtTotal.Texto = ""
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Derecha_Numeros
        Me.txtTotal.Valor = 0.0R
        '
        'txtID
        '
        Me.txtID.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtID.Azul = False
        Me.txtID.BackColor = System.Drawing.Color.DarkGray
        Me.txtID.Bloqueado = False
        Me.txtID.ButtonVisible = False
        Me.txtID.Enabled = False
        Me.txtID.Fecha = New Date(CType(0, Long))
        Me.txtID.Hora = Nothing
        Me.txtID.Location = New System.Drawing.Point(79, 39)
        Me.txtID.MaxCaracteres = 0
        Me.txtID.Name = "txtID"
        Me.txtID.Oracion = False
        Me.txtID.Password = False
        Me.txtID.PoderEscribir = True
        Me.txtID.Rojo = False
        Me.txtID.Size = New System.Drawing.Size(66, 20)
        Me.txtID.TabIndex = 10
        Me.txtID.Texto = ""
        Me.txtID.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Izquierda_Numeros
        Me.txtID.Valor = 0.0R
        '
        'frmAsignación
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 515)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblRef)
        Me.Controls.Add(Me.cboCobrador)
        Me.Controls.Add(Me.Label3)
        Me.Name = "frmAsignación"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asignación de cobranza"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboCobrador As System.Windows.Forms.ComboBox
    Friend WithEvents txtID As ClassLibrary1.UserControl1
    Friend WithEvents lblRef As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
