<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuentas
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lblPropia = New System.Windows.Forms.Label
        Me.radTarjeta = New System.Windows.Forms.RadioButton
        Me.radCheques = New System.Windows.Forms.RadioButton
        Me.radTransferencia = New System.Windows.Forms.RadioButton
        Me.lblNombre = New System.Windows.Forms.Label
        Me.lblRFC = New System.Windows.Forms.Label
        Me.txtRFCCliente = New ClassLibrary1.UserControl1
        Me.txtNumeroCuenta = New ClassLibrary1.UserControl1
        Me.lblLongitud = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRFCBanco = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNombreBanco = New ClassLibrary1.UserControl1
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 338)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(476, 24)
        Me.Panel1.TabIndex = 93
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(282, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(379, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblPropia
        '
        Me.lblPropia.AutoSize = True
        Me.lblPropia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropia.ForeColor = System.Drawing.Color.Red
        Me.lblPropia.Location = New System.Drawing.Point(13, 22)
        Me.lblPropia.Name = "lblPropia"
        Me.lblPropia.Size = New System.Drawing.Size(106, 16)
        Me.lblPropia.TabIndex = 0
        Me.lblPropia.Text = "Cuenta Propia"
        Me.lblPropia.Visible = False
        '
        'radTarjeta
        '
        Me.radTarjeta.AutoSize = True
        Me.radTarjeta.Location = New System.Drawing.Point(292, 207)
        Me.radTarjeta.Name = "radTarjeta"
        Me.radTarjeta.Size = New System.Drawing.Size(145, 17)
        Me.radTarjeta.TabIndex = 10
        Me.radTarjeta.Text = "Tarjeta de Crédito/Debito"
        Me.radTarjeta.UseVisualStyleBackColor = True
        '
        'radCheques
        '
        Me.radCheques.AutoSize = True
        Me.radCheques.Location = New System.Drawing.Point(161, 207)
        Me.radCheques.Name = "radCheques"
        Me.radCheques.Size = New System.Drawing.Size(119, 17)
        Me.radCheques.TabIndex = 9
        Me.radCheques.Text = "Cuenta de Cheques"
        Me.radCheques.UseVisualStyleBackColor = True
        '
        'radTransferencia
        '
        Me.radTransferencia.AutoSize = True
        Me.radTransferencia.Checked = True
        Me.radTransferencia.Location = New System.Drawing.Point(12, 207)
        Me.radTransferencia.Name = "radTransferencia"
        Me.radTransferencia.Size = New System.Drawing.Size(135, 17)
        Me.radTransferencia.TabIndex = 8
        Me.radTransferencia.TabStop = True
        Me.radTransferencia.Text = "Transferencia Bancaria"
        Me.radTransferencia.UseVisualStyleBackColor = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(158, 80)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(79, 13)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "Nombre Cliente"
        '
        'lblRFC
        '
        Me.lblRFC.AutoSize = True
        Me.lblRFC.Location = New System.Drawing.Point(9, 61)
        Me.lblRFC.Name = "lblRFC"
        Me.lblRFC.Size = New System.Drawing.Size(63, 13)
        Me.lblRFC.TabIndex = 1
        Me.lblRFC.Text = "RFC Cliente"
        '
        'txtRFCCliente
        '
        Me.txtRFCCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFCCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFCCliente.Bloqueado = False
        Me.txtRFCCliente.ButtonVisible = False
        Me.txtRFCCliente.Enabled = False
        Me.txtRFCCliente.Fecha = New Date(CType(0, Long))
        Me.txtRFCCliente.Hora = Nothing
        Me.txtRFCCliente.Location = New System.Drawing.Point(12, 77)
        Me.txtRFCCliente.MaxCaracteres = 16
        Me.txtRFCCliente.Name = "txtRFCCliente"
        Me.txtRFCCliente.Oracion = False
        Me.txtRFCCliente.Password = False
        Me.txtRFCCliente.Size = New System.Drawing.Size(140, 20)
        Me.txtRFCCliente.TabIndex = 2
        Me.txtRFCCliente.Texto = Nothing
        Me.txtRFCCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtRFCCliente.Valor = 0
        '
        'txtNumeroCuenta
        '
        Me.txtNumeroCuenta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNumeroCuenta.BackColor = System.Drawing.SystemColors.Control
        Me.txtNumeroCuenta.Bloqueado = False
        Me.txtNumeroCuenta.ButtonVisible = False
        Me.txtNumeroCuenta.Fecha = New Date(CType(0, Long))
        Me.txtNumeroCuenta.Hora = Nothing
        Me.txtNumeroCuenta.Location = New System.Drawing.Point(12, 266)
        Me.txtNumeroCuenta.MaxCaracteres = 18
        Me.txtNumeroCuenta.Name = "txtNumeroCuenta"
        Me.txtNumeroCuenta.Oracion = False
        Me.txtNumeroCuenta.Password = False
        Me.txtNumeroCuenta.Size = New System.Drawing.Size(197, 20)
        Me.txtNumeroCuenta.TabIndex = 12
        Me.txtNumeroCuenta.Texto = Nothing
        Me.txtNumeroCuenta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNumeroCuenta.Valor = 0
        '
        'lblLongitud
        '
        Me.lblLongitud.AutoSize = True
        Me.lblLongitud.Location = New System.Drawing.Point(9, 289)
        Me.lblLongitud.Name = "lblLongitud"
        Me.lblLongitud.Size = New System.Drawing.Size(174, 13)
        Me.lblLongitud.TabIndex = 13
        Me.lblLongitud.Text = "* Debe de ser 10,11,16 o 18 digitos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 250)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Número de cuenta bancaria"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "RFC del Banco"
        '
        'txtRFCBanco
        '
        Me.txtRFCBanco.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFCBanco.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFCBanco.Bloqueado = False
        Me.txtRFCBanco.ButtonVisible = True
        Me.txtRFCBanco.Fecha = New Date(CType(0, Long))
        Me.txtRFCBanco.Hora = Nothing
        Me.txtRFCBanco.Location = New System.Drawing.Point(12, 134)
        Me.txtRFCBanco.MaxCaracteres = 16
        Me.txtRFCBanco.Name = "txtRFCBanco"
        Me.txtRFCBanco.Oracion = False
        Me.txtRFCBanco.Password = False
        Me.txtRFCBanco.Size = New System.Drawing.Size(161, 20)
        Me.txtRFCBanco.TabIndex = 5
        Me.txtRFCBanco.Texto = Nothing
        Me.txtRFCBanco.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtRFCBanco.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Nombre del Banco"
        '
        'txtNombreBanco
        '
        Me.txtNombreBanco.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreBanco.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreBanco.Bloqueado = False
        Me.txtNombreBanco.ButtonVisible = False
        Me.txtNombreBanco.Fecha = New Date(CType(0, Long))
        Me.txtNombreBanco.Hora = Nothing
        Me.txtNombreBanco.Location = New System.Drawing.Point(12, 181)
        Me.txtNombreBanco.MaxCaracteres = 100
        Me.txtNombreBanco.Name = "txtNombreBanco"
        Me.txtNombreBanco.Oracion = False
        Me.txtNombreBanco.Password = False
        Me.txtNombreBanco.Size = New System.Drawing.Size(450, 20)
        Me.txtNombreBanco.TabIndex = 7
        Me.txtNombreBanco.Texto = Nothing
        Me.txtNombreBanco.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNombreBanco.Valor = 0
        '
        'frmCuentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 362)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblPropia)
        Me.Controls.Add(Me.radTarjeta)
        Me.Controls.Add(Me.radCheques)
        Me.Controls.Add(Me.radTransferencia)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.lblRFC)
        Me.Controls.Add(Me.txtRFCCliente)
        Me.Controls.Add(Me.txtNumeroCuenta)
        Me.Controls.Add(Me.lblLongitud)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRFCBanco)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNombreBanco)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmCuentas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alta/Edición de cuentas bancarias"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblPropia As System.Windows.Forms.Label
    Friend WithEvents radTarjeta As System.Windows.Forms.RadioButton
    Friend WithEvents radCheques As System.Windows.Forms.RadioButton
    Friend WithEvents radTransferencia As System.Windows.Forms.RadioButton
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblRFC As System.Windows.Forms.Label
    Friend WithEvents txtRFCCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNumeroCuenta As ClassLibrary1.UserControl1
    Friend WithEvents lblLongitud As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRFCBanco As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNombreBanco As ClassLibrary1.UserControl1
End Class
