<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEtiquetaBascula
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.radPeso = New System.Windows.Forms.RadioButton()
        Me.radPrecio = New System.Windows.Forms.RadioButton()
        Me.lblLeer = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkValor = New System.Windows.Forms.CheckBox()
        Me.txtDigitosIniciales = New ClassLibrary1.UserControl1()
        Me.txtPFinal = New ClassLibrary1.UserControl1()
        Me.txtPInicial = New ClassLibrary1.UserControl1()
        Me.txtCodigoF = New ClassLibrary1.UserControl1()
        Me.txtCodigoI = New ClassLibrary1.UserControl1()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Digitos del código"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(90, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Posición Código Inicial"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(95, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Posición Código Final"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(95, 231)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Posición Código Final"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(90, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Posición Código Inicial"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 346)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(327, 24)
        Me.Panel1.TabIndex = 70
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = Global.clsPOS.My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 74
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsPOS.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(133, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 15
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsPOS.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(230, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 16
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'radPeso
        '
        Me.radPeso.AutoSize = True
        Me.radPeso.Checked = True
        Me.radPeso.Location = New System.Drawing.Point(32, 132)
        Me.radPeso.Name = "radPeso"
        Me.radPeso.Size = New System.Drawing.Size(73, 17)
        Me.radPeso.TabIndex = 5
        Me.radPeso.TabStop = True
        Me.radPeso.Text = "Leer Peso"
        Me.radPeso.UseVisualStyleBackColor = True
        '
        'radPrecio
        '
        Me.radPrecio.AutoSize = True
        Me.radPrecio.Location = New System.Drawing.Point(114, 132)
        Me.radPrecio.Name = "radPrecio"
        Me.radPrecio.Size = New System.Drawing.Size(79, 17)
        Me.radPrecio.TabIndex = 6
        Me.radPrecio.Text = "Leer Precio"
        Me.radPrecio.UseVisualStyleBackColor = True
        '
        'lblLeer
        '
        Me.lblLeer.AutoSize = True
        Me.lblLeer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLeer.Location = New System.Drawing.Point(29, 175)
        Me.lblLeer.Name = "lblLeer"
        Me.lblLeer.Size = New System.Drawing.Size(98, 13)
        Me.lblLeer.TabIndex = 7
        Me.lblLeer.Text = "Digitos del peso"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(114, 277)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Digitos Iniciales"
        '
        'chkValor
        '
        Me.chkValor.AutoSize = True
        Me.chkValor.Location = New System.Drawing.Point(29, 308)
        Me.chkValor.Name = "chkValor"
        Me.chkValor.Size = New System.Drawing.Size(149, 17)
        Me.chkValor.TabIndex = 14
        Me.chkValor.Text = "Convertir a valor númerico"
        Me.chkValor.UseVisualStyleBackColor = True
        '
        'txtDigitosIniciales
        '
        Me.txtDigitosIniciales.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDigitosIniciales.BackColor = System.Drawing.Color.DarkGray
        Me.txtDigitosIniciales.Bloqueado = False
        Me.txtDigitosIniciales.ButtonVisible = False
        Me.txtDigitosIniciales.Fecha = New Date(CType(0, Long))
        Me.txtDigitosIniciales.Hora = Nothing
        Me.txtDigitosIniciales.Location = New System.Drawing.Point(211, 275)
        Me.txtDigitosIniciales.MaxCaracteres = 0
        Me.txtDigitosIniciales.Name = "txtDigitosIniciales"
        Me.txtDigitosIniciales.Oracion = False
        Me.txtDigitosIniciales.Password = False
        Me.txtDigitosIniciales.PoderEscribir = True
        Me.txtDigitosIniciales.Size = New System.Drawing.Size(66, 20)
        Me.txtDigitosIniciales.TabIndex = 13
        Me.txtDigitosIniciales.Texto = ""
        Me.txtDigitosIniciales.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
        Me.txtDigitosIniciales.Valor = 0.0R
        '
        'txtPFinal
        '
        Me.txtPFinal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPFinal.BackColor = System.Drawing.Color.DarkGray
        Me.txtPFinal.Bloqueado = False
        Me.txtPFinal.ButtonVisible = False
        Me.txtPFinal.Fecha = New Date(CType(0, Long))
        Me.txtPFinal.Hora = Nothing
        Me.txtPFinal.Location = New System.Drawing.Point(211, 230)
        Me.txtPFinal.MaxCaracteres = 0
        Me.txtPFinal.Name = "txtPFinal"
        Me.txtPFinal.Oracion = False
        Me.txtPFinal.Password = False
        Me.txtPFinal.PoderEscribir = True
        Me.txtPFinal.Size = New System.Drawing.Size(37, 20)
        Me.txtPFinal.TabIndex = 11
        Me.txtPFinal.Texto = ""
        Me.txtPFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
        Me.txtPFinal.Valor = 0.0R
        '
        'txtPInicial
        '
        Me.txtPInicial.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPInicial.BackColor = System.Drawing.Color.DarkGray
        Me.txtPInicial.Bloqueado = False
        Me.txtPInicial.ButtonVisible = False
        Me.txtPInicial.Fecha = New Date(CType(0, Long))
        Me.txtPInicial.Hora = Nothing
        Me.txtPInicial.Location = New System.Drawing.Point(211, 201)
        Me.txtPInicial.MaxCaracteres = 0
        Me.txtPInicial.Name = "txtPInicial"
        Me.txtPInicial.Oracion = False
        Me.txtPInicial.Password = False
        Me.txtPInicial.PoderEscribir = True
        Me.txtPInicial.Size = New System.Drawing.Size(37, 20)
        Me.txtPInicial.TabIndex = 9
        Me.txtPInicial.Texto = ""
        Me.txtPInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
        Me.txtPInicial.Valor = 0.0R
        '
        'txtCodigoF
        '
        Me.txtCodigoF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoF.BackColor = System.Drawing.Color.DarkGray
        Me.txtCodigoF.Bloqueado = False
        Me.txtCodigoF.ButtonVisible = False
        Me.txtCodigoF.Fecha = New Date(CType(0, Long))
        Me.txtCodigoF.Hora = Nothing
        Me.txtCodigoF.Location = New System.Drawing.Point(211, 81)
        Me.txtCodigoF.MaxCaracteres = 0
        Me.txtCodigoF.Name = "txtCodigoF"
        Me.txtCodigoF.Oracion = False
        Me.txtCodigoF.Password = False
        Me.txtCodigoF.PoderEscribir = True
        Me.txtCodigoF.Size = New System.Drawing.Size(37, 20)
        Me.txtCodigoF.TabIndex = 4
        Me.txtCodigoF.Texto = ""
        Me.txtCodigoF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
        Me.txtCodigoF.Valor = 0.0R
        '
        'txtCodigoI
        '
        Me.txtCodigoI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoI.BackColor = System.Drawing.Color.DarkGray
        Me.txtCodigoI.Bloqueado = False
        Me.txtCodigoI.ButtonVisible = False
        Me.txtCodigoI.Fecha = New Date(CType(0, Long))
        Me.txtCodigoI.Hora = Nothing
        Me.txtCodigoI.Location = New System.Drawing.Point(211, 52)
        Me.txtCodigoI.MaxCaracteres = 0
        Me.txtCodigoI.Name = "txtCodigoI"
        Me.txtCodigoI.Oracion = False
        Me.txtCodigoI.Password = False
        Me.txtCodigoI.PoderEscribir = True
        Me.txtCodigoI.Size = New System.Drawing.Size(37, 20)
        Me.txtCodigoI.TabIndex = 2
        Me.txtCodigoI.Texto = ""
        Me.txtCodigoI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
        Me.txtCodigoI.Valor = 0.0R
        '
        'frmEtiquetaBascula
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 370)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkValor)
        Me.Controls.Add(Me.txtDigitosIniciales)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.radPrecio)
        Me.Controls.Add(Me.radPeso)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtPFinal)
        Me.Controls.Add(Me.txtPInicial)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCodigoF)
        Me.Controls.Add(Me.txtCodigoI)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblLeer)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmEtiquetaBascula"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración Etiqueta de Bascula"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoI As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoF As ClassLibrary1.UserControl1
    Friend WithEvents txtPFinal As ClassLibrary1.UserControl1
    Friend WithEvents txtPInicial As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents radPeso As System.Windows.Forms.RadioButton
    Friend WithEvents radPrecio As System.Windows.Forms.RadioButton
    Friend WithEvents lblLeer As System.Windows.Forms.Label
    Friend WithEvents txtDigitosIniciales As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkValor As System.Windows.Forms.CheckBox
End Class
