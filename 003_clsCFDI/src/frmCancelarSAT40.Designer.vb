<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCancelarSAT40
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
        Me.txtUUID = New System.Windows.Forms.TextBox()
        Me.txtClavePrivada = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.groupCFDI = New System.Windows.Forms.GroupBox()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtContraseña = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtArea = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.printDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboMotivoCancelacion = New System.Windows.Forms.ComboBox()
        Me.txtFolioReemplazo = New System.Windows.Forms.TextBox()
        Me.lblReemplazo = New System.Windows.Forms.Label()
        Me.label13 = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblRes = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtLlave = New ClassLibrary1.UserControl1()
        Me.txtCertificado = New ClassLibrary1.UserControl1()
        Me.groupCFDI.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtUUID
        '
        Me.txtUUID.Enabled = False
        Me.txtUUID.Location = New System.Drawing.Point(131, 130)
        Me.txtUUID.Name = "txtUUID"
        Me.txtUUID.Size = New System.Drawing.Size(486, 20)
        Me.txtUUID.TabIndex = 1
        '
        'txtClavePrivada
        '
        Me.txtClavePrivada.Enabled = False
        Me.txtClavePrivada.Location = New System.Drawing.Point(131, 93)
        Me.txtClavePrivada.Name = "txtClavePrivada"
        Me.txtClavePrivada.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtClavePrivada.Size = New System.Drawing.Size(100, 20)
        Me.txtClavePrivada.TabIndex = 69
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(65, 95)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 13)
        Me.Label23.TabIndex = 68
        Me.Label23.Text = "Contraseña"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(54, 69)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 13)
        Me.Label22.TabIndex = 65
        Me.Label22.Text = "Llave Privada"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(69, 44)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 62
        Me.Label30.Text = "Certificado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "UUID"
        '
        'groupCFDI
        '
        Me.groupCFDI.Controls.Add(Me.txtUsuario)
        Me.groupCFDI.Controls.Add(Me.Label25)
        Me.groupCFDI.Controls.Add(Me.txtContraseña)
        Me.groupCFDI.Controls.Add(Me.Label26)
        Me.groupCFDI.Location = New System.Drawing.Point(127, 289)
        Me.groupCFDI.Name = "groupCFDI"
        Me.groupCFDI.Size = New System.Drawing.Size(333, 78)
        Me.groupCFDI.TabIndex = 71
        Me.groupCFDI.TabStop = False
        Me.groupCFDI.Text = "Configuración de Acceso al Timbrado"
        '
        'txtUsuario
        '
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Location = New System.Drawing.Point(79, 19)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(248, 20)
        Me.txtUsuario.TabIndex = 66
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(7, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(66, 13)
        Me.Label25.TabIndex = 67
        Me.Label25.Text = "Constraseña"
        '
        'txtContraseña
        '
        Me.txtContraseña.Enabled = False
        Me.txtContraseña.Location = New System.Drawing.Point(79, 45)
        Me.txtContraseña.Name = "txtContraseña"
        Me.txtContraseña.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtContraseña.Size = New System.Drawing.Size(248, 20)
        Me.txtContraseña.TabIndex = 68
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(30, 22)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Usuario"
        '
        'txtArea
        '
        Me.txtArea.Location = New System.Drawing.Point(130, 469)
        Me.txtArea.Multiline = True
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(487, 74)
        Me.txtArea.TabIndex = 78
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnGuardar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 577)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(645, 23)
        Me.Panel2.TabIndex = 80
        '
        'btnImprimir
        '
        Me.btnImprimir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(106, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(106, 23)
        Me.btnImprimir.TabIndex = 33
        Me.btnImprimir.Text = "&Imprimir Acuse"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGuardar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Image = My.Resources.Resources.file_xml
        Me.btnGuardar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGuardar.Location = New System.Drawing.Point(0, 0)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(106, 23)
        Me.btnGuardar.TabIndex = 32
        Me.btnGuardar.Text = "&Guardar Acuse"
        Me.btnGuardar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(548, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 23)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Image = My.Resources.Resources.cancel1
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancelar.Location = New System.Drawing.Point(477, 304)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(107, 50)
        Me.btnCancelar.TabIndex = 0
        Me.btnCancelar.Text = "Cancelar ante el SAT"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(95, 15)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 13)
        Me.Label35.TabIndex = 83
        Me.Label35.Text = "Serie"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(227, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(29, 13)
        Me.Label36.TabIndex = 84
        Me.Label36.Text = "Folio"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 165)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Motivo cancelación"
        '
        'cboMotivoCancelacion
        '
        Me.cboMotivoCancelacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotivoCancelacion.FormattingEnabled = True
        Me.cboMotivoCancelacion.Items.AddRange(New Object() {"01 Comprobante emitido con errores con relación.", "02 Comprobante emitido con errores sin relación.", "03 No se llevo a cabo la operación.", "04 Operación nóminativa relacionada en una factura global."})
        Me.cboMotivoCancelacion.Location = New System.Drawing.Point(131, 162)
        Me.cboMotivoCancelacion.Name = "cboMotivoCancelacion"
        Me.cboMotivoCancelacion.Size = New System.Drawing.Size(456, 21)
        Me.cboMotivoCancelacion.TabIndex = 86
        '
        'txtFolioReemplazo
        '
        Me.txtFolioReemplazo.Location = New System.Drawing.Point(131, 200)
        Me.txtFolioReemplazo.Name = "txtFolioReemplazo"
        Me.txtFolioReemplazo.Size = New System.Drawing.Size(486, 20)
        Me.txtFolioReemplazo.TabIndex = 87
        '
        'lblReemplazo
        '
        Me.lblReemplazo.AutoSize = True
        Me.lblReemplazo.Location = New System.Drawing.Point(46, 203)
        Me.lblReemplazo.Name = "lblReemplazo"
        Me.lblReemplazo.Size = New System.Drawing.Size(80, 13)
        Me.lblReemplazo.TabIndex = 88
        Me.lblReemplazo.Text = "Folio reemplazo"
        '
        'label13
        '
        Me.label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label13.ForeColor = System.Drawing.Color.Red
        Me.label13.Location = New System.Drawing.Point(128, 232)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(502, 36)
        Me.label13.TabIndex = 89
        Me.label13.Text = "Los motivos de cancelación, los folios de reemplazo y los datos propios de la can" & _
            "celación solamente se verifican con el cliente final y/o su contador"
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Location = New System.Drawing.Point(221, 423)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(0, 13)
        Me.lblMensaje.TabIndex = 95
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(221, 396)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 94
        '
        'lblRes
        '
        Me.lblRes.AutoSize = True
        Me.lblRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRes.ForeColor = System.Drawing.Color.Red
        Me.lblRes.Location = New System.Drawing.Point(221, 371)
        Me.lblRes.Name = "lblRes"
        Me.lblRes.Size = New System.Drawing.Size(0, 16)
        Me.lblRes.TabIndex = 93
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(137, 440)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Mensaje"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(134, 398)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 91
        Me.Label3.Text = "Status"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(134, 372)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Resultado"
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.Azul = False
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(131, 12)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(69, 20)
        Me.txtSerie.TabIndex = 81
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSerie.Valor = 0.0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.Azul = False
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(262, 12)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(69, 20)
        Me.txtFolio.TabIndex = 82
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFolio.Valor = 0.0R
        '
        'txtLlave
        '
        Me.txtLlave.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLlave.Azul = False
        Me.txtLlave.BackColor = System.Drawing.SystemColors.Control
        Me.txtLlave.Bloqueado = False
        Me.txtLlave.ButtonVisible = False
        Me.txtLlave.Enabled = False
        Me.txtLlave.Fecha = New Date(CType(0, Long))
        Me.txtLlave.Hora = Nothing
        Me.txtLlave.Location = New System.Drawing.Point(131, 66)
        Me.txtLlave.MaxCaracteres = 16
        Me.txtLlave.Name = "txtLlave"
        Me.txtLlave.Oracion = False
        Me.txtLlave.Password = False
        Me.txtLlave.PoderEscribir = True
        Me.txtLlave.Rojo = False
        Me.txtLlave.Size = New System.Drawing.Size(486, 20)
        Me.txtLlave.TabIndex = 66
        Me.txtLlave.Texto = ""
        Me.txtLlave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtLlave.Valor = 0.0R
        '
        'txtCertificado
        '
        Me.txtCertificado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCertificado.Azul = False
        Me.txtCertificado.BackColor = System.Drawing.SystemColors.Control
        Me.txtCertificado.Bloqueado = False
        Me.txtCertificado.ButtonVisible = False
        Me.txtCertificado.Enabled = False
        Me.txtCertificado.Fecha = New Date(CType(0, Long))
        Me.txtCertificado.Hora = Nothing
        Me.txtCertificado.Location = New System.Drawing.Point(131, 40)
        Me.txtCertificado.MaxCaracteres = 16
        Me.txtCertificado.Name = "txtCertificado"
        Me.txtCertificado.Oracion = False
        Me.txtCertificado.Password = False
        Me.txtCertificado.PoderEscribir = True
        Me.txtCertificado.Rojo = False
        Me.txtCertificado.Size = New System.Drawing.Size(486, 20)
        Me.txtCertificado.TabIndex = 63
        Me.txtCertificado.Texto = ""
        Me.txtCertificado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCertificado.Valor = 0.0R
        '
        'frmCancelarSAT40
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(645, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblRes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.label13)
        Me.Controls.Add(Me.lblReemplazo)
        Me.Controls.Add(Me.txtFolioReemplazo)
        Me.Controls.Add(Me.cboMotivoCancelacion)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtArea)
        Me.Controls.Add(Me.groupCFDI)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtClavePrivada)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtLlave)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtCertificado)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtUUID)
        Me.Controls.Add(Me.btnCancelar)
        Me.Name = "frmCancelarSAT40"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cancelar CFDI ante el SAT"
        Me.groupCFDI.ResumeLayout(False)
        Me.groupCFDI.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtUUID As System.Windows.Forms.TextBox
    Friend WithEvents txtClavePrivada As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtLlave As ClassLibrary1.UserControl1
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtCertificado As ClassLibrary1.UserControl1
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents groupCFDI As System.Windows.Forms.GroupBox
    Private WithEvents txtUsuario As System.Windows.Forms.TextBox
    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents txtContraseña As System.Windows.Forms.TextBox
    Private WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtArea As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Private WithEvents printDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboMotivoCancelacion As System.Windows.Forms.ComboBox
    Friend WithEvents txtFolioReemplazo As System.Windows.Forms.TextBox
    Friend WithEvents lblReemplazo As System.Windows.Forms.Label
    Private WithEvents label13 As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblRes As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
