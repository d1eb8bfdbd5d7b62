<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArmado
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
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcion1 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt1 = New ClassLibrary1.UserControl1()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.txtMed1 = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 13
        Me.btnAyuda.TabStop = False
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(453, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 14
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(223, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Descripción"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(44, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Código"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 113)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(647, 24)
        Me.Panel1.TabIndex = 25
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(550, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(178, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "U Med"
        '
        'txtDescripcion1
        '
        Me.txtDescripcion1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion1.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion1.Bloqueado = False
        Me.txtDescripcion1.ButtonVisible = False
        Me.txtDescripcion1.Enabled = False
        Me.txtDescripcion1.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion1.Hora = Nothing
        Me.txtDescripcion1.Location = New System.Drawing.Point(220, 72)
        Me.txtDescripcion1.MaxCaracteres = 16
        Me.txtDescripcion1.Name = "txtDescripcion1"
        Me.txtDescripcion1.Oracion = False
        Me.txtDescripcion1.Password = False
        Me.txtDescripcion1.PoderEscribir = True
        Me.txtDescripcion1.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion1.TabIndex = 24
        Me.txtDescripcion1.Texto = Nothing
        Me.txtDescripcion1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfabetico
        Me.txtDescripcion1.Valor = 0R
        '
        'txtCodigoAlt1
        '
        Me.txtCodigoAlt1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt1.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt1.Bloqueado = False
        Me.txtCodigoAlt1.ButtonVisible = True
        Me.txtCodigoAlt1.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt1.Hora = Nothing
        Me.txtCodigoAlt1.Location = New System.Drawing.Point(41, 72)
        Me.txtCodigoAlt1.MaxCaracteres = 16
        Me.txtCodigoAlt1.Name = "txtCodigoAlt1"
        Me.txtCodigoAlt1.Oracion = False
        Me.txtCodigoAlt1.Password = False
        Me.txtCodigoAlt1.PoderEscribir = True
        Me.txtCodigoAlt1.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt1.TabIndex = 20
        Me.txtCodigoAlt1.Texto = Nothing
        Me.txtCodigoAlt1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfabetico
        Me.txtCodigoAlt1.Valor = 0R
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = False
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(76, 15)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigo.TabIndex = 14
        Me.txtCodigo.TabStop = False
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfabetico
        Me.txtCodigo.Valor = 0R
        '
        'txtMed1
        '
        Me.txtMed1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed1.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed1.Bloqueado = False
        Me.txtMed1.ButtonVisible = False
        Me.txtMed1.Enabled = False
        Me.txtMed1.Fecha = New Date(CType(0, Long))
        Me.txtMed1.Hora = Nothing
        Me.txtMed1.Location = New System.Drawing.Point(181, 72)
        Me.txtMed1.MaxCaracteres = 16
        Me.txtMed1.Name = "txtMed1"
        Me.txtMed1.Oracion = False
        Me.txtMed1.Password = False
        Me.txtMed1.PoderEscribir = True
        Me.txtMed1.Size = New System.Drawing.Size(33, 20)
        Me.txtMed1.TabIndex = 22
        Me.txtMed1.Texto = Nothing
        Me.txtMed1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfabetico
        Me.txtMed1.Valor = 0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Código"
        '
        'frmArmado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 137)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDescripcion1)
        Me.Controls.Add(Me.txtCodigoAlt1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.txtMed1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmArmado"
        Me.Text = "frmArmado"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion1 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt1 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents txtMed1 As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
