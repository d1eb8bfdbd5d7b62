<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArmadoKitts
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDescripcion1 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt1 = New ClassLibrary1.UserControl1()
        Me.txtMed1 = New ClassLibrary1.UserControl1()
        Me.txtCantidad1 = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(352, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Descripción"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(71, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Código"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(185, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "U Med"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.Azul = False
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Enabled = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(83, 40)
        Me.txtDescripcion.MaxCaracteres = 60
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Rojo = False
        Me.txtDescripcion.Size = New System.Drawing.Size(465, 20)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.TabStop = False
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtDescripcion.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Cant"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 145)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(656, 24)
        Me.Panel1.TabIndex = 12
        '
        'txtDescripcion1
        '
        Me.txtDescripcion1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion1.Azul = False
        Me.txtDescripcion1.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion1.Bloqueado = False
        Me.txtDescripcion1.ButtonVisible = False
        Me.txtDescripcion1.Enabled = False
        Me.txtDescripcion1.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion1.Hora = Nothing
        Me.txtDescripcion1.Location = New System.Drawing.Point(227, 106)
        Me.txtDescripcion1.MaxCaracteres = 16
        Me.txtDescripcion1.Name = "txtDescripcion1"
        Me.txtDescripcion1.Oracion = False
        Me.txtDescripcion1.Password = False
        Me.txtDescripcion1.PoderEscribir = True
        Me.txtDescripcion1.Rojo = False
        Me.txtDescripcion1.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion1.TabIndex = 11
        Me.txtDescripcion1.Texto = ""
        Me.txtDescripcion1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtDescripcion1.Valor = 0R
        '
        'txtCodigoAlt1
        '
        Me.txtCodigoAlt1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt1.Azul = False
        Me.txtCodigoAlt1.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt1.Bloqueado = False
        Me.txtCodigoAlt1.ButtonVisible = True
        Me.txtCodigoAlt1.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt1.Hora = Nothing
        Me.txtCodigoAlt1.Location = New System.Drawing.Point(68, 106)
        Me.txtCodigoAlt1.MaxCaracteres = 16
        Me.txtCodigoAlt1.Name = "txtCodigoAlt1"
        Me.txtCodigoAlt1.Oracion = False
        Me.txtCodigoAlt1.Password = False
        Me.txtCodigoAlt1.PoderEscribir = True
        Me.txtCodigoAlt1.Rojo = False
        Me.txtCodigoAlt1.Size = New System.Drawing.Size(111, 20)
        Me.txtCodigoAlt1.TabIndex = 7
        Me.txtCodigoAlt1.Texto = ""
        Me.txtCodigoAlt1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtCodigoAlt1.Valor = 0R
        '
        'txtMed1
        '
        Me.txtMed1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed1.Azul = False
        Me.txtMed1.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed1.Bloqueado = False
        Me.txtMed1.ButtonVisible = False
        Me.txtMed1.Enabled = False
        Me.txtMed1.Fecha = New Date(CType(0, Long))
        Me.txtMed1.Hora = Nothing
        Me.txtMed1.Location = New System.Drawing.Point(188, 106)
        Me.txtMed1.MaxCaracteres = 16
        Me.txtMed1.Name = "txtMed1"
        Me.txtMed1.Oracion = False
        Me.txtMed1.Password = False
        Me.txtMed1.PoderEscribir = True
        Me.txtMed1.Rojo = False
        Me.txtMed1.Size = New System.Drawing.Size(33, 20)
        Me.txtMed1.TabIndex = 9
        Me.txtMed1.Texto = ""
        Me.txtMed1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtMed1.Valor = 0R
        '
        'txtCantidad1
        '
        Me.txtCantidad1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad1.Azul = False
        Me.txtCantidad1.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad1.Bloqueado = False
        Me.txtCantidad1.ButtonVisible = False
        Me.txtCantidad1.Fecha = New Date(CType(0, Long))
        Me.txtCantidad1.Hora = Nothing
        Me.txtCantidad1.Location = New System.Drawing.Point(16, 106)
        Me.txtCantidad1.MaxCaracteres = 16
        Me.txtCantidad1.Name = "txtCantidad1"
        Me.txtCantidad1.Oracion = False
        Me.txtCantidad1.Password = False
        Me.txtCantidad1.PoderEscribir = True
        Me.txtCantidad1.Rojo = False
        Me.txtCantidad1.Size = New System.Drawing.Size(45, 20)
        Me.txtCantidad1.TabIndex = 5
        Me.txtCantidad1.Texto = ""
        Me.txtCantidad1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtCantidad1.Valor = 0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = False
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(83, 14)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.TabStop = False
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtCodigo.Valor = 0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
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
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(462, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 14
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(559, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmArmadoKitts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 169)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescripcion1)
        Me.Controls.Add(Me.txtCodigoAlt1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.txtMed1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCantidad1)
        Me.KeyPreview = True
        Me.Name = "frmArmadoKitts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Componentes del Kitt"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtDescripcion1 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt1 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed1 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad1 As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
