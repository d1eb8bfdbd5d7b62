<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefinirEsquemas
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEsquema = New ClassLibrary1.UserControl1()
        Me.txtUtil1 = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUtil2 = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUtil3 = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUtil4 = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtUtil5 = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUtil6 = New ClassLibrary1.UserControl1()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtUtil7 = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUtil8 = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Esquema"
        '
        'txtEsquema
        '
        Me.txtEsquema.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEsquema.BackColor = System.Drawing.Color.DarkGray
        Me.txtEsquema.ButtonVisible = False
        Me.txtEsquema.Fecha = New Date(CType(0, Long))
        Me.txtEsquema.Hora = Nothing
        Me.txtEsquema.Location = New System.Drawing.Point(73, 18)
        Me.txtEsquema.MaxCaracteres = 10
        Me.txtEsquema.Name = "txtEsquema"
        Me.txtEsquema.Oracion = False
        Me.txtEsquema.Password = False
        Me.txtEsquema.Size = New System.Drawing.Size(122, 20)
        Me.txtEsquema.TabIndex = 1
        Me.txtEsquema.Texto = Nothing
        Me.txtEsquema.TipoCaja = ClassLibrary1.UserControl1.TipoDato.AlfaNumerico
        Me.txtEsquema.Valor = 0.0R
        '
        'txtUtil1
        '
        Me.txtUtil1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil1.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil1.ButtonVisible = False
        Me.txtUtil1.Fecha = New Date(CType(0, Long))
        Me.txtUtil1.Hora = Nothing
        Me.txtUtil1.Location = New System.Drawing.Point(73, 56)
        Me.txtUtil1.MaxCaracteres = 0
        Me.txtUtil1.Name = "txtUtil1"
        Me.txtUtil1.Oracion = False
        Me.txtUtil1.Password = False
        Me.txtUtil1.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil1.TabIndex = 3
        Me.txtUtil1.Texto = Nothing
        Me.txtUtil1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil1.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "% Util 1"
        '
        'txtUtil2
        '
        Me.txtUtil2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil2.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil2.ButtonVisible = False
        Me.txtUtil2.Fecha = New Date(CType(0, Long))
        Me.txtUtil2.Hora = Nothing
        Me.txtUtil2.Location = New System.Drawing.Point(73, 82)
        Me.txtUtil2.MaxCaracteres = 0
        Me.txtUtil2.Name = "txtUtil2"
        Me.txtUtil2.Oracion = False
        Me.txtUtil2.Password = False
        Me.txtUtil2.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil2.TabIndex = 5
        Me.txtUtil2.Texto = Nothing
        Me.txtUtil2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil2.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "% Util 2"
        '
        'txtUtil3
        '
        Me.txtUtil3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil3.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil3.ButtonVisible = False
        Me.txtUtil3.Fecha = New Date(CType(0, Long))
        Me.txtUtil3.Hora = Nothing
        Me.txtUtil3.Location = New System.Drawing.Point(73, 108)
        Me.txtUtil3.MaxCaracteres = 0
        Me.txtUtil3.Name = "txtUtil3"
        Me.txtUtil3.Oracion = False
        Me.txtUtil3.Password = False
        Me.txtUtil3.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil3.TabIndex = 7
        Me.txtUtil3.Texto = Nothing
        Me.txtUtil3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil3.Valor = 0.0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "% Util 3"
        '
        'txtUtil4
        '
        Me.txtUtil4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil4.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil4.ButtonVisible = False
        Me.txtUtil4.Fecha = New Date(CType(0, Long))
        Me.txtUtil4.Hora = Nothing
        Me.txtUtil4.Location = New System.Drawing.Point(73, 134)
        Me.txtUtil4.MaxCaracteres = 0
        Me.txtUtil4.Name = "txtUtil4"
        Me.txtUtil4.Oracion = False
        Me.txtUtil4.Password = False
        Me.txtUtil4.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil4.TabIndex = 9
        Me.txtUtil4.Texto = Nothing
        Me.txtUtil4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil4.Valor = 0.0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "% Util 4"
        '
        'txtUtil5
        '
        Me.txtUtil5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil5.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil5.ButtonVisible = False
        Me.txtUtil5.Fecha = New Date(CType(0, Long))
        Me.txtUtil5.Hora = Nothing
        Me.txtUtil5.Location = New System.Drawing.Point(73, 160)
        Me.txtUtil5.MaxCaracteres = 0
        Me.txtUtil5.Name = "txtUtil5"
        Me.txtUtil5.Oracion = False
        Me.txtUtil5.Password = False
        Me.txtUtil5.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil5.TabIndex = 11
        Me.txtUtil5.Texto = Nothing
        Me.txtUtil5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil5.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "% Util 5"
        '
        'txtUtil6
        '
        Me.txtUtil6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil6.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil6.ButtonVisible = False
        Me.txtUtil6.Fecha = New Date(CType(0, Long))
        Me.txtUtil6.Hora = Nothing
        Me.txtUtil6.Location = New System.Drawing.Point(73, 186)
        Me.txtUtil6.MaxCaracteres = 0
        Me.txtUtil6.Name = "txtUtil6"
        Me.txtUtil6.Oracion = False
        Me.txtUtil6.Password = False
        Me.txtUtil6.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil6.TabIndex = 13
        Me.txtUtil6.Texto = Nothing
        Me.txtUtil6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil6.Valor = 0.0R
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(28, 189)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "% Util 6"
        '
        'txtUtil7
        '
        Me.txtUtil7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil7.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil7.ButtonVisible = False
        Me.txtUtil7.Fecha = New Date(CType(0, Long))
        Me.txtUtil7.Hora = Nothing
        Me.txtUtil7.Location = New System.Drawing.Point(73, 212)
        Me.txtUtil7.MaxCaracteres = 0
        Me.txtUtil7.Name = "txtUtil7"
        Me.txtUtil7.Oracion = False
        Me.txtUtil7.Password = False
        Me.txtUtil7.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil7.TabIndex = 15
        Me.txtUtil7.Texto = Nothing
        Me.txtUtil7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil7.Valor = 0.0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 215)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "% Util 7"
        '
        'txtUtil8
        '
        Me.txtUtil8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil8.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil8.ButtonVisible = False
        Me.txtUtil8.Fecha = New Date(CType(0, Long))
        Me.txtUtil8.Hora = Nothing
        Me.txtUtil8.Location = New System.Drawing.Point(73, 238)
        Me.txtUtil8.MaxCaracteres = 0
        Me.txtUtil8.Name = "txtUtil8"
        Me.txtUtil8.Oracion = False
        Me.txtUtil8.Password = False
        Me.txtUtil8.Size = New System.Drawing.Size(52, 20)
        Me.txtUtil8.TabIndex = 17
        Me.txtUtil8.Texto = Nothing
        Me.txtUtil8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtUtil8.Valor = 0.0R
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 241)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "% Util 8"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 285)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(222, 24)
        Me.Panel1.TabIndex = 84
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(28, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 18
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(125, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 19
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmDefinirEsquemas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(222, 309)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtUtil8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtUtil7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtUtil6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtUtil5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtUtil4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtUtil3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtUtil2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUtil1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtEsquema)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "frmDefinirEsquemas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Esquemas de Utilidades"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEsquema As ClassLibrary1.UserControl1
    Friend WithEvents txtUtil1 As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUtil2 As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUtil3 As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUtil4 As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUtil5 As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUtil6 As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtUtil7 As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUtil8 As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
