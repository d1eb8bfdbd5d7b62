<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRespaldos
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
        Me.components = New System.ComponentModel.Container()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TxtRespaldo = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DlgSeleccionarArchivo = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cmbserver = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radIntegrada = New System.Windows.Forms.RadioButton()
        Me.radUsuario = New System.Windows.Forms.RadioButton()
        Me.btnProbar = New System.Windows.Forms.Button()
        Me.txtPassword = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.cmbdatabase = New System.Windows.Forms.ComboBox()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 391)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(464, 23)
        Me.ProgressBar1.TabIndex = 24
        Me.ProgressBar1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbdatabase)
        Me.GroupBox1.Controls.Add(Me.lblDatabase)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.btnProbar)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.txtUsuario)
        Me.GroupBox1.Controls.Add(Me.lblPassword)
        Me.GroupBox1.Controls.Add(Me.lblUsuario)
        Me.GroupBox1.Controls.Add(Me.cmbserver)
        Me.GroupBox1.Controls.Add(Me.btnShow)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 314)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SQL Server Information"
        '
        'btnShow
        '
        Me.btnShow.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnShow.Location = New System.Drawing.Point(370, 29)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(30, 22)
        Me.btnShow.TabIndex = 108
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(56, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Server Name"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Bakup files (*.Bak)|*.Bak"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Bakup files (*.Bak)|*.Bak"
        '
        'Timer1
        '
        '
        'TxtRespaldo
        '
        Me.TxtRespaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.TxtRespaldo.BackColor = System.Drawing.SystemColors.Control
        Me.TxtRespaldo.ButtonVisible = True
        Me.TxtRespaldo.Fecha = New Date(CType(0, Long))
        Me.TxtRespaldo.Hora = Nothing
        Me.TxtRespaldo.Location = New System.Drawing.Point(12, 365)
        Me.TxtRespaldo.MaxCaracteres = 255
        Me.TxtRespaldo.Name = "TxtRespaldo"
        Me.TxtRespaldo.Oracion = True
        Me.TxtRespaldo.Password = False
        Me.TxtRespaldo.Size = New System.Drawing.Size(464, 20)
        Me.TxtRespaldo.TabIndex = 106
        Me.TxtRespaldo.Texto = Nothing
        Me.TxtRespaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.TxtRespaldo.Valor = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 348)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 13)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "Guardar respaldo como"
        '
        'DlgSeleccionarArchivo
        '
        Me.DlgSeleccionarArchivo.FileName = "OpenFileDialog1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 24)
        Me.Panel1.TabIndex = 145
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(291, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 12
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(388, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 13
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cmbserver
        '
        Me.cmbserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbserver.FormattingEnabled = True
        Me.cmbserver.Location = New System.Drawing.Point(141, 28)
        Me.cmbserver.Name = "cmbserver"
        Me.cmbserver.Size = New System.Drawing.Size(223, 23)
        Me.cmbserver.TabIndex = 109
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radIntegrada)
        Me.Panel2.Controls.Add(Me.radUsuario)
        Me.Panel2.Location = New System.Drawing.Point(141, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(259, 67)
        Me.Panel2.TabIndex = 151
        '
        'radIntegrada
        '
        Me.radIntegrada.AutoSize = True
        Me.radIntegrada.Checked = True
        Me.radIntegrada.Location = New System.Drawing.Point(13, 10)
        Me.radIntegrada.Name = "radIntegrada"
        Me.radIntegrada.Size = New System.Drawing.Size(180, 17)
        Me.radIntegrada.TabIndex = 5
        Me.radIntegrada.TabStop = True
        Me.radIntegrada.Text = "Utilizar seguridad integrada"
        Me.radIntegrada.UseVisualStyleBackColor = True
        '
        'radUsuario
        '
        Me.radUsuario.AutoSize = True
        Me.radUsuario.Location = New System.Drawing.Point(13, 34)
        Me.radUsuario.Name = "radUsuario"
        Me.radUsuario.Size = New System.Drawing.Size(200, 17)
        Me.radUsuario.TabIndex = 6
        Me.radUsuario.Text = "Especificar usuario y password"
        Me.radUsuario.UseVisualStyleBackColor = True
        '
        'btnProbar
        '
        Me.btnProbar.Image = My.Resources.Resources.Database_Properties
        Me.btnProbar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProbar.Location = New System.Drawing.Point(209, 199)
        Me.btnProbar.Name = "btnProbar"
        Me.btnProbar.Size = New System.Drawing.Size(181, 26)
        Me.btnProbar.TabIndex = 150
        Me.btnProbar.Text = "Probar Conexión"
        Me.btnProbar.UseVisualStyleBackColor = True
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPassword.BackColor = System.Drawing.Color.DarkGray
        Me.txtPassword.ButtonVisible = False
        Me.txtPassword.Enabled = False
        Me.txtPassword.Fecha = New Date(CType(0, Long))
        Me.txtPassword.Hora = Nothing
        Me.txtPassword.Location = New System.Drawing.Point(209, 173)
        Me.txtPassword.MaxCaracteres = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Oracion = True
        Me.txtPassword.Password = True
        Me.txtPassword.Size = New System.Drawing.Size(181, 20)
        Me.txtPassword.TabIndex = 149
        Me.txtPassword.Texto = Nothing
        Me.txtPassword.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtPassword.Valor = 0
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.Color.DarkGray
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(209, 147)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = True
        Me.txtUsuario.Password = False
        Me.txtUsuario.Size = New System.Drawing.Size(181, 20)
        Me.txtUsuario.TabIndex = 147
        Me.txtUsuario.Texto = "sa"
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtUsuario.Valor = 0
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Enabled = False
        Me.lblPassword.Location = New System.Drawing.Point(142, 176)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(61, 13)
        Me.lblPassword.TabIndex = 148
        Me.lblPassword.Text = "Password"
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Enabled = False
        Me.lblUsuario.Location = New System.Drawing.Point(151, 149)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(50, 13)
        Me.lblUsuario.TabIndex = 146
        Me.lblUsuario.Text = "Usuario"
        '
        'cmbdatabase
        '
        Me.cmbdatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdatabase.Enabled = False
        Me.cmbdatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbdatabase.FormattingEnabled = True
        Me.cmbdatabase.Location = New System.Drawing.Point(120, 267)
        Me.cmbdatabase.Name = "cmbdatabase"
        Me.cmbdatabase.Size = New System.Drawing.Size(223, 24)
        Me.cmbdatabase.TabIndex = 153
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Enabled = False
        Me.lblDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabase.Location = New System.Drawing.Point(61, 270)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(53, 13)
        Me.lblDatabase.TabIndex = 152
        Me.lblDatabase.Text = "Database"
        '
        'frmRespaldos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 452)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtRespaldo)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmRespaldos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Respaldo de la base de datos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtRespaldo As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DlgSeleccionarArchivo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Public WithEvents cmbserver As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radIntegrada As System.Windows.Forms.RadioButton
    Friend WithEvents radUsuario As System.Windows.Forms.RadioButton
    Friend WithEvents btnProbar As System.Windows.Forms.Button
    Friend WithEvents txtPassword As ClassLibrary1.UserControl1
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Public WithEvents cmbdatabase As System.Windows.Forms.ComboBox
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
End Class
