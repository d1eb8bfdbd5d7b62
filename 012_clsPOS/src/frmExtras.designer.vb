<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtras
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
        Me.txtTxt1 = New ClassLibrary1.UserControl1()
        Me.lblTxt2 = New System.Windows.Forms.Label()
        Me.txtTxt2 = New ClassLibrary1.UserControl1()
        Me.lblTxt3 = New System.Windows.Forms.Label()
        Me.txtTxt3 = New ClassLibrary1.UserControl1()
        Me.lblTxt4 = New System.Windows.Forms.Label()
        Me.lblTxt5 = New System.Windows.Forms.Label()
        Me.chk1 = New System.Windows.Forms.CheckBox()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.txtNum1 = New ClassLibrary1.UserControl1()
        Me.lblNum1 = New System.Windows.Forms.Label()
        Me.lblNum2 = New System.Windows.Forms.Label()
        Me.txtNum2 = New ClassLibrary1.UserControl1()
        Me.lblNum3 = New System.Windows.Forms.Label()
        Me.txtNum3 = New ClassLibrary1.UserControl1()
        Me.lblFecha1 = New System.Windows.Forms.Label()
        Me.txtFecha1 = New ClassLibrary1.UserControl1()
        Me.lblFecha2 = New System.Windows.Forms.Label()
        Me.txtFecha2 = New ClassLibrary1.UserControl1()
        Me.lblFecha3 = New System.Windows.Forms.Label()
        Me.txtFecha3 = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblTxt1 = New System.Windows.Forms.Label()
        Me.txtTxt4 = New System.Windows.Forms.TextBox()
        Me.txtTxt5 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTxt1
        '
        Me.txtTxt1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt1.BackColor = System.Drawing.Color.DarkGray
        Me.txtTxt1.ButtonVisible = False
        Me.txtTxt1.Fecha = New Date(CType(0, Long))
        Me.txtTxt1.Hora = Nothing
        Me.txtTxt1.Location = New System.Drawing.Point(101, 24)
        Me.txtTxt1.MaxCaracteres = 0
        Me.txtTxt1.Name = "txtTxt1"
        Me.txtTxt1.Oracion = False
        Me.txtTxt1.Password = False
        Me.txtTxt1.Size = New System.Drawing.Size(481, 20)
        Me.txtTxt1.TabIndex = 1
        Me.txtTxt1.Texto = Nothing
        Me.txtTxt1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtTxt1.Valor = 0.0R
        '
        'lblTxt2
        '
        Me.lblTxt2.AutoSize = True
        Me.lblTxt2.Location = New System.Drawing.Point(51, 54)
        Me.lblTxt2.Name = "lblTxt2"
        Me.lblTxt2.Size = New System.Drawing.Size(46, 13)
        Me.lblTxt2.TabIndex = 2
        Me.lblTxt2.Text = "Etiqueta"
        Me.lblTxt2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTxt2
        '
        Me.txtTxt2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt2.BackColor = System.Drawing.Color.DarkGray
        Me.txtTxt2.ButtonVisible = False
        Me.txtTxt2.Fecha = New Date(CType(0, Long))
        Me.txtTxt2.Hora = Nothing
        Me.txtTxt2.Location = New System.Drawing.Point(101, 50)
        Me.txtTxt2.MaxCaracteres = 0
        Me.txtTxt2.Name = "txtTxt2"
        Me.txtTxt2.Oracion = False
        Me.txtTxt2.Password = False
        Me.txtTxt2.Size = New System.Drawing.Size(481, 20)
        Me.txtTxt2.TabIndex = 3
        Me.txtTxt2.Texto = Nothing
        Me.txtTxt2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtTxt2.Valor = 0.0R
        '
        'lblTxt3
        '
        Me.lblTxt3.AutoSize = True
        Me.lblTxt3.Location = New System.Drawing.Point(51, 80)
        Me.lblTxt3.Name = "lblTxt3"
        Me.lblTxt3.Size = New System.Drawing.Size(46, 13)
        Me.lblTxt3.TabIndex = 4
        Me.lblTxt3.Text = "Etiqueta"
        Me.lblTxt3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTxt3
        '
        Me.txtTxt3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt3.BackColor = System.Drawing.Color.DarkGray
        Me.txtTxt3.ButtonVisible = False
        Me.txtTxt3.Fecha = New Date(CType(0, Long))
        Me.txtTxt3.Hora = Nothing
        Me.txtTxt3.Location = New System.Drawing.Point(101, 76)
        Me.txtTxt3.MaxCaracteres = 0
        Me.txtTxt3.Name = "txtTxt3"
        Me.txtTxt3.Oracion = False
        Me.txtTxt3.Password = False
        Me.txtTxt3.Size = New System.Drawing.Size(481, 20)
        Me.txtTxt3.TabIndex = 5
        Me.txtTxt3.Texto = Nothing
        Me.txtTxt3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtTxt3.Valor = 0.0R
        '
        'lblTxt4
        '
        Me.lblTxt4.AutoSize = True
        Me.lblTxt4.Location = New System.Drawing.Point(51, 119)
        Me.lblTxt4.Name = "lblTxt4"
        Me.lblTxt4.Size = New System.Drawing.Size(46, 13)
        Me.lblTxt4.TabIndex = 6
        Me.lblTxt4.Text = "Etiqueta"
        Me.lblTxt4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTxt5
        '
        Me.lblTxt5.AutoSize = True
        Me.lblTxt5.Location = New System.Drawing.Point(51, 252)
        Me.lblTxt5.Name = "lblTxt5"
        Me.lblTxt5.Size = New System.Drawing.Size(46, 13)
        Me.lblTxt5.TabIndex = 8
        Me.lblTxt5.Text = "Etiqueta"
        Me.lblTxt5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk1
        '
        Me.chk1.AutoSize = True
        Me.chk1.Location = New System.Drawing.Point(101, 473)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(65, 17)
        Me.chk1.TabIndex = 22
        Me.chk1.Text = "Etiqueta"
        Me.chk1.UseVisualStyleBackColor = True
        '
        'chk2
        '
        Me.chk2.AutoSize = True
        Me.chk2.Location = New System.Drawing.Point(225, 471)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(65, 17)
        Me.chk2.TabIndex = 23
        Me.chk2.Text = "Etiqueta"
        Me.chk2.UseVisualStyleBackColor = True
        '
        'txtNum1
        '
        Me.txtNum1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum1.BackColor = System.Drawing.Color.DarkGray
        Me.txtNum1.ButtonVisible = True
        Me.txtNum1.Fecha = New Date(CType(0, Long))
        Me.txtNum1.Hora = Nothing
        Me.txtNum1.Location = New System.Drawing.Point(101, 376)
        Me.txtNum1.MaxCaracteres = 0
        Me.txtNum1.Name = "txtNum1"
        Me.txtNum1.Oracion = False
        Me.txtNum1.Password = False
        Me.txtNum1.Size = New System.Drawing.Size(90, 20)
        Me.txtNum1.TabIndex = 11
        Me.txtNum1.Texto = Nothing
        Me.txtNum1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtNum1.Valor = 0.0R
        '
        'lblNum1
        '
        Me.lblNum1.AutoSize = True
        Me.lblNum1.Location = New System.Drawing.Point(51, 379)
        Me.lblNum1.Name = "lblNum1"
        Me.lblNum1.Size = New System.Drawing.Size(46, 13)
        Me.lblNum1.TabIndex = 10
        Me.lblNum1.Text = "Etiqueta"
        Me.lblNum1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNum2
        '
        Me.lblNum2.AutoSize = True
        Me.lblNum2.Location = New System.Drawing.Point(51, 405)
        Me.lblNum2.Name = "lblNum2"
        Me.lblNum2.Size = New System.Drawing.Size(46, 13)
        Me.lblNum2.TabIndex = 12
        Me.lblNum2.Text = "Etiqueta"
        Me.lblNum2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNum2
        '
        Me.txtNum2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum2.BackColor = System.Drawing.Color.DarkGray
        Me.txtNum2.ButtonVisible = True
        Me.txtNum2.Fecha = New Date(CType(0, Long))
        Me.txtNum2.Hora = Nothing
        Me.txtNum2.Location = New System.Drawing.Point(101, 402)
        Me.txtNum2.MaxCaracteres = 0
        Me.txtNum2.Name = "txtNum2"
        Me.txtNum2.Oracion = False
        Me.txtNum2.Password = False
        Me.txtNum2.Size = New System.Drawing.Size(90, 20)
        Me.txtNum2.TabIndex = 13
        Me.txtNum2.Texto = Nothing
        Me.txtNum2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtNum2.Valor = 0.0R
        '
        'lblNum3
        '
        Me.lblNum3.AutoSize = True
        Me.lblNum3.Location = New System.Drawing.Point(51, 432)
        Me.lblNum3.Name = "lblNum3"
        Me.lblNum3.Size = New System.Drawing.Size(46, 13)
        Me.lblNum3.TabIndex = 14
        Me.lblNum3.Text = "Etiqueta"
        Me.lblNum3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNum3
        '
        Me.txtNum3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum3.BackColor = System.Drawing.Color.DarkGray
        Me.txtNum3.ButtonVisible = True
        Me.txtNum3.Fecha = New Date(CType(0, Long))
        Me.txtNum3.Hora = Nothing
        Me.txtNum3.Location = New System.Drawing.Point(101, 428)
        Me.txtNum3.MaxCaracteres = 0
        Me.txtNum3.Name = "txtNum3"
        Me.txtNum3.Oracion = False
        Me.txtNum3.Password = False
        Me.txtNum3.Size = New System.Drawing.Size(90, 20)
        Me.txtNum3.TabIndex = 15
        Me.txtNum3.Texto = Nothing
        Me.txtNum3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtNum3.Valor = 0.0R
        '
        'lblFecha1
        '
        Me.lblFecha1.AutoSize = True
        Me.lblFecha1.Location = New System.Drawing.Point(303, 379)
        Me.lblFecha1.Name = "lblFecha1"
        Me.lblFecha1.Size = New System.Drawing.Size(46, 13)
        Me.lblFecha1.TabIndex = 16
        Me.lblFecha1.Text = "Etiqueta"
        '
        'txtFecha1
        '
        Me.txtFecha1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha1.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha1.ButtonVisible = True
        Me.txtFecha1.Fecha = New Date(CType(0, Long))
        Me.txtFecha1.Hora = Nothing
        Me.txtFecha1.Location = New System.Drawing.Point(348, 376)
        Me.txtFecha1.MaxCaracteres = 0
        Me.txtFecha1.Name = "txtFecha1"
        Me.txtFecha1.Oracion = False
        Me.txtFecha1.Password = False
        Me.txtFecha1.Size = New System.Drawing.Size(90, 20)
        Me.txtFecha1.TabIndex = 17
        Me.txtFecha1.Texto = Nothing
        Me.txtFecha1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha1.Valor = 0.0R
        '
        'lblFecha2
        '
        Me.lblFecha2.AutoSize = True
        Me.lblFecha2.Location = New System.Drawing.Point(303, 405)
        Me.lblFecha2.Name = "lblFecha2"
        Me.lblFecha2.Size = New System.Drawing.Size(46, 13)
        Me.lblFecha2.TabIndex = 18
        Me.lblFecha2.Text = "Etiqueta"
        '
        'txtFecha2
        '
        Me.txtFecha2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha2.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha2.ButtonVisible = True
        Me.txtFecha2.Fecha = New Date(CType(0, Long))
        Me.txtFecha2.Hora = Nothing
        Me.txtFecha2.Location = New System.Drawing.Point(348, 402)
        Me.txtFecha2.MaxCaracteres = 0
        Me.txtFecha2.Name = "txtFecha2"
        Me.txtFecha2.Oracion = False
        Me.txtFecha2.Password = False
        Me.txtFecha2.Size = New System.Drawing.Size(90, 20)
        Me.txtFecha2.TabIndex = 19
        Me.txtFecha2.Texto = Nothing
        Me.txtFecha2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha2.Valor = 0.0R
        '
        'lblFecha3
        '
        Me.lblFecha3.AutoSize = True
        Me.lblFecha3.Location = New System.Drawing.Point(303, 431)
        Me.lblFecha3.Name = "lblFecha3"
        Me.lblFecha3.Size = New System.Drawing.Size(46, 13)
        Me.lblFecha3.TabIndex = 20
        Me.lblFecha3.Text = "Etiqueta"
        '
        'txtFecha3
        '
        Me.txtFecha3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha3.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha3.ButtonVisible = True
        Me.txtFecha3.Fecha = New Date(CType(0, Long))
        Me.txtFecha3.Hora = Nothing
        Me.txtFecha3.Location = New System.Drawing.Point(348, 428)
        Me.txtFecha3.MaxCaracteres = 0
        Me.txtFecha3.Name = "txtFecha3"
        Me.txtFecha3.Oracion = False
        Me.txtFecha3.Password = False
        Me.txtFecha3.Size = New System.Drawing.Size(90, 20)
        Me.txtFecha3.TabIndex = 21
        Me.txtFecha3.Texto = Nothing
        Me.txtFecha3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha3.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 517)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(603, 24)
        Me.Panel1.TabIndex = 101
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(409, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 24
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(506, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 25
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblTxt1
        '
        Me.lblTxt1.AutoSize = True
        Me.lblTxt1.Location = New System.Drawing.Point(51, 26)
        Me.lblTxt1.Name = "lblTxt1"
        Me.lblTxt1.Size = New System.Drawing.Size(46, 13)
        Me.lblTxt1.TabIndex = 0
        Me.lblTxt1.Text = "Etiqueta"
        Me.lblTxt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTxt4
        '
        Me.txtTxt4.Location = New System.Drawing.Point(101, 117)
        Me.txtTxt4.Multiline = True
        Me.txtTxt4.Name = "txtTxt4"
        Me.txtTxt4.Size = New System.Drawing.Size(481, 121)
        Me.txtTxt4.TabIndex = 7
        '
        'txtTxt5
        '
        Me.txtTxt5.Location = New System.Drawing.Point(101, 249)
        Me.txtTxt5.Multiline = True
        Me.txtTxt5.Name = "txtTxt5"
        Me.txtTxt5.Size = New System.Drawing.Size(481, 121)
        Me.txtTxt5.TabIndex = 9
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(82, 473)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 15)
        Me.Button1.TabIndex = 102
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(206, 471)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(15, 15)
        Me.Button2.TabIndex = 103
        Me.Button2.TabStop = False
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmExtras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(603, 541)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtTxt5)
        Me.Controls.Add(Me.txtTxt4)
        Me.Controls.Add(Me.lblTxt1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtFecha3)
        Me.Controls.Add(Me.txtNum3)
        Me.Controls.Add(Me.lblFecha3)
        Me.Controls.Add(Me.lblNum3)
        Me.Controls.Add(Me.txtFecha2)
        Me.Controls.Add(Me.txtNum2)
        Me.Controls.Add(Me.lblFecha2)
        Me.Controls.Add(Me.lblNum2)
        Me.Controls.Add(Me.txtFecha1)
        Me.Controls.Add(Me.lblFecha1)
        Me.Controls.Add(Me.txtNum1)
        Me.Controls.Add(Me.lblNum1)
        Me.Controls.Add(Me.chk2)
        Me.Controls.Add(Me.chk1)
        Me.Controls.Add(Me.lblTxt5)
        Me.Controls.Add(Me.lblTxt4)
        Me.Controls.Add(Me.txtTxt3)
        Me.Controls.Add(Me.lblTxt3)
        Me.Controls.Add(Me.txtTxt2)
        Me.Controls.Add(Me.lblTxt2)
        Me.Controls.Add(Me.txtTxt1)
        Me.KeyPreview = True
        Me.Name = "frmExtras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datos adicionales POS"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTxt1 As ClassLibrary1.UserControl1
    Friend WithEvents lblTxt2 As System.Windows.Forms.Label
    Friend WithEvents txtTxt2 As ClassLibrary1.UserControl1
    Friend WithEvents lblTxt3 As System.Windows.Forms.Label
    Friend WithEvents txtTxt3 As ClassLibrary1.UserControl1
    Friend WithEvents lblTxt4 As System.Windows.Forms.Label
    Friend WithEvents lblTxt5 As System.Windows.Forms.Label
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtNum1 As ClassLibrary1.UserControl1
    Friend WithEvents lblNum1 As System.Windows.Forms.Label
    Friend WithEvents lblNum2 As System.Windows.Forms.Label
    Friend WithEvents txtNum2 As ClassLibrary1.UserControl1
    Friend WithEvents lblNum3 As System.Windows.Forms.Label
    Friend WithEvents txtNum3 As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha1 As System.Windows.Forms.Label
    Friend WithEvents txtFecha1 As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha2 As System.Windows.Forms.Label
    Friend WithEvents txtFecha2 As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha3 As System.Windows.Forms.Label
    Friend WithEvents txtFecha3 As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblTxt1 As System.Windows.Forms.Label
    Friend WithEvents txtTxt4 As System.Windows.Forms.TextBox
    Friend WithEvents txtTxt5 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
