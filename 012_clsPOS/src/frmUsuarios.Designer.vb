<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsuarios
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
    Me.Panel4 = New System.Windows.Forms.Panel()
    Me.btnNuevo = New System.Windows.Forms.Button()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.btnCerrar = New System.Windows.Forms.Button()
    Me.txtDescripcion = New ClassLibrary1.UserControl1()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtClave = New ClassLibrary1.UserControl1()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.btnImagen = New System.Windows.Forms.Button()
    Me.Img1 = New System.Windows.Forms.PictureBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Panel4.SuspendLayout()
    CType(Me.Img1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel4
    '
    Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.Panel4.Controls.Add(Me.btnNuevo)
    Me.Panel4.Controls.Add(Me.btnAceptar)
    Me.Panel4.Controls.Add(Me.btnCerrar)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel4.Location = New System.Drawing.Point(0, 247)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(564, 24)
    Me.Panel4.TabIndex = 76
    '
    'btnNuevo
    '
    Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnNuevo.Enabled = False
    Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnNuevo.Location = New System.Drawing.Point(273, 0)
    Me.btnNuevo.Name = "btnNuevo"
    Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
    Me.btnNuevo.TabIndex = 8
    Me.btnNuevo.Text = "&Nuevo"
    Me.btnNuevo.UseVisualStyleBackColor = True
    '
    'btnAceptar
    '
    Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAceptar.Location = New System.Drawing.Point(370, 0)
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
    Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCerrar.Location = New System.Drawing.Point(467, 0)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
    Me.btnCerrar.TabIndex = 7
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'txtDescripcion
    '
    Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
    Me.txtDescripcion.Azul = False
    Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
    Me.txtDescripcion.Bloqueado = False
    Me.txtDescripcion.ButtonVisible = False
    Me.txtDescripcion.Fecha = New Date(CType(0, Long))
    Me.txtDescripcion.Hora = Nothing
    Me.txtDescripcion.Location = New System.Drawing.Point(93, 100)
    Me.txtDescripcion.MaxCaracteres = 60
    Me.txtDescripcion.Name = "txtDescripcion"
    Me.txtDescripcion.Oracion = False
    Me.txtDescripcion.Password = False
    Me.txtDescripcion.PoderEscribir = True
    Me.txtDescripcion.Rojo = False
    Me.txtDescripcion.Size = New System.Drawing.Size(465, 20)
    Me.txtDescripcion.TabIndex = 73
    Me.txtDescripcion.Texto = ""
    Me.txtDescripcion.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
    Me.txtDescripcion.Valor = 0.0R
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(43, 103)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(44, 13)
    Me.Label2.TabIndex = 72
    Me.Label2.Text = "Nombre"
    '
    'txtClave
    '
    Me.txtClave.AccessibleDescription = "Caja de Texto Personalizada"
    Me.txtClave.Azul = False
    Me.txtClave.BackColor = System.Drawing.SystemColors.Control
    Me.txtClave.Bloqueado = False
    Me.txtClave.ButtonVisible = False
    Me.txtClave.Fecha = New Date(CType(0, Long))
    Me.txtClave.Hora = Nothing
    Me.txtClave.Location = New System.Drawing.Point(93, 74)
    Me.txtClave.MaxCaracteres = 10
    Me.txtClave.Name = "txtClave"
    Me.txtClave.Oracion = False
    Me.txtClave.Password = False
    Me.txtClave.PoderEscribir = True
    Me.txtClave.Rojo = False
    Me.txtClave.Size = New System.Drawing.Size(140, 20)
    Me.txtClave.TabIndex = 71
    Me.txtClave.Texto = ""
    Me.txtClave.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
    Me.txtClave.Valor = 0.0R
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(53, 77)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(34, 13)
    Me.Label1.TabIndex = 70
    Me.Label1.Text = "Clave"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(39, 50)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(48, 13)
    Me.Label3.TabIndex = 77
    Me.Label3.Text = "Empresa"
    '
    'ComboBox1
    '
    Me.ComboBox1.FormattingEnabled = True
    Me.ComboBox1.Location = New System.Drawing.Point(93, 47)
    Me.ComboBox1.Name = "ComboBox1"
    Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
    Me.ComboBox1.TabIndex = 78
    '
    'btnImagen
    '
    Me.btnImagen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnImagen.Location = New System.Drawing.Point(196, 131)
    Me.btnImagen.Name = "btnImagen"
    Me.btnImagen.Size = New System.Drawing.Size(26, 23)
    Me.btnImagen.TabIndex = 87
    Me.btnImagen.UseVisualStyleBackColor = True
    '
    'Img1
    '
    Me.Img1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Img1.Location = New System.Drawing.Point(93, 131)
    Me.Img1.Name = "Img1"
    Me.Img1.Size = New System.Drawing.Size(100, 100)
    Me.Img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.Img1.TabIndex = 86
    Me.Img1.TabStop = False
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(45, 131)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(42, 13)
    Me.Label4.TabIndex = 88
    Me.Label4.Text = "Imágen"
    '
    'frmVendedores
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCerrar
    Me.ClientSize = New System.Drawing.Size(564, 271)
    Me.ControlBox = False
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.btnImagen)
    Me.Controls.Add(Me.Img1)
    Me.Controls.Add(Me.ComboBox1)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Panel4)
    Me.Controls.Add(Me.txtDescripcion)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtClave)
    Me.Controls.Add(Me.Label1)
    Me.KeyPreview = True
    Me.Name = "frmVendedores"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Vendedores"
    Me.Panel4.ResumeLayout(False)
    CType(Me.Img1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents btnNuevo As System.Windows.Forms.Button
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtClave As ClassLibrary1.UserControl1
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents btnImagen As System.Windows.Forms.Button
  Friend WithEvents Img1 As System.Windows.Forms.PictureBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
