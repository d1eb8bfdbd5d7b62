<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestauraSysalor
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

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New ClassLibrary1.UserControl1()
        Me.txtUsername = New ClassLibrary1.UserControl1()
        Me.txtDB1 = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtServer = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtRutaSQL = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtArchivo1 = New ClassLibrary1.UserControl1()
        Me.txtArchivo2 = New ClassLibrary1.UserControl1()
        Me.txtDB2 = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Restaurar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLogico1 = New ClassLibrary1.UserControl1()
        Me.txtLogico2 = New ClassLibrary1.UserControl1()
        Me.txtLogico3 = New ClassLibrary1.UserControl1()
        Me.txtArchivo3 = New ClassLibrary1.UserControl1()
        Me.txtDB3 = New ClassLibrary1.UserControl1()
        Me.txtLogico4 = New ClassLibrary1.UserControl1()
        Me.txtArchivo4 = New ClassLibrary1.UserControl1()
        Me.txtDB4 = New ClassLibrary1.UserControl1()
        Me.txtLogico5 = New ClassLibrary1.UserControl1()
        Me.txtArchivo5 = New ClassLibrary1.UserControl1()
        Me.txtDB5 = New ClassLibrary1.UserControl1()
        Me.txtLogico6 = New ClassLibrary1.UserControl1()
        Me.txtArchivo6 = New ClassLibrary1.UserControl1()
        Me.txtDB6 = New ClassLibrary1.UserControl1()
        Me.txtLogico7 = New ClassLibrary1.UserControl1()
        Me.txtArchivo7 = New ClassLibrary1.UserControl1()
        Me.txtDB7 = New ClassLibrary1.UserControl1()
        Me.txtLogico8 = New ClassLibrary1.UserControl1()
        Me.txtArchivo8 = New ClassLibrary1.UserControl1()
        Me.txtDB8 = New ClassLibrary1.UserControl1()
        Me.txtLogico9 = New ClassLibrary1.UserControl1()
        Me.txtArchivo9 = New ClassLibrary1.UserControl1()
        Me.txtDB9 = New ClassLibrary1.UserControl1()
        Me.txtLogico10 = New ClassLibrary1.UserControl1()
        Me.txtArchivo10 = New ClassLibrary1.UserControl1()
        Me.txtDB10 = New ClassLibrary1.UserControl1()
        Me.txtLogico11 = New ClassLibrary1.UserControl1()
        Me.txtArchivo11 = New ClassLibrary1.UserControl1()
        Me.txtDB11 = New ClassLibrary1.UserControl1()
        Me.txtLogico12 = New ClassLibrary1.UserControl1()
        Me.txtArchivo12 = New ClassLibrary1.UserControl1()
        Me.txtDB12 = New ClassLibrary1.UserControl1()
        Me.txtLogico13 = New ClassLibrary1.UserControl1()
        Me.txtArchivo13 = New ClassLibrary1.UserControl1()
        Me.txtDB13 = New ClassLibrary1.UserControl1()
        Me.img1 = New System.Windows.Forms.PictureBox()
        Me.img2 = New System.Windows.Forms.PictureBox()
        Me.img3 = New System.Windows.Forms.PictureBox()
        Me.img4 = New System.Windows.Forms.PictureBox()
        Me.img5 = New System.Windows.Forms.PictureBox()
        Me.img6 = New System.Windows.Forms.PictureBox()
        Me.img7 = New System.Windows.Forms.PictureBox()
        Me.img8 = New System.Windows.Forms.PictureBox()
        Me.img9 = New System.Windows.Forms.PictureBox()
        Me.img10 = New System.Windows.Forms.PictureBox()
        Me.img11 = New System.Windows.Forms.PictureBox()
        Me.img12 = New System.Windows.Forms.PictureBox()
        Me.img13 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.img1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 175
        Me.Label4.Text = "Contraseña"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 173
        Me.Label3.Text = "Usuario"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(104, 155)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "Base de Datos"
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPassword.BackColor = System.Drawing.Color.DarkGray
        Me.txtPassword.Bloqueado = False
        Me.txtPassword.ButtonVisible = False
        Me.txtPassword.Fecha = New Date(CType(0, Long))
        Me.txtPassword.Hora = Nothing
        Me.txtPassword.Location = New System.Drawing.Point(100, 68)
        Me.txtPassword.MaxCaracteres = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Oracion = True
        Me.txtPassword.Password = True
        Me.txtPassword.Size = New System.Drawing.Size(114, 20)
        Me.txtPassword.TabIndex = 176
        Me.txtPassword.Texto = ""
        Me.txtPassword.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtPassword.Valor = 0R
        '
        'txtUsername
        '
        Me.txtUsername.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsername.BackColor = System.Drawing.Color.DarkGray
        Me.txtUsername.Bloqueado = False
        Me.txtUsername.ButtonVisible = False
        Me.txtUsername.Fecha = New Date(CType(0, Long))
        Me.txtUsername.Hora = Nothing
        Me.txtUsername.Location = New System.Drawing.Point(100, 42)
        Me.txtUsername.MaxCaracteres = 0
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Oracion = True
        Me.txtUsername.Password = False
        Me.txtUsername.Size = New System.Drawing.Size(114, 20)
        Me.txtUsername.TabIndex = 174
        Me.txtUsername.Texto = ""
        Me.txtUsername.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtUsername.Valor = 0R
        '
        'txtDB1
        '
        Me.txtDB1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB1.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB1.Bloqueado = False
        Me.txtDB1.ButtonVisible = False
        Me.txtDB1.Fecha = New Date(CType(0, Long))
        Me.txtDB1.Hora = Nothing
        Me.txtDB1.Location = New System.Drawing.Point(101, 173)
        Me.txtDB1.MaxCaracteres = 0
        Me.txtDB1.Name = "txtDB1"
        Me.txtDB1.Oracion = True
        Me.txtDB1.Password = False
        Me.txtDB1.Size = New System.Drawing.Size(114, 20)
        Me.txtDB1.TabIndex = 172
        Me.txtDB1.Texto = ""
        Me.txtDB1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB1.Valor = 0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 178
        Me.Label1.Text = "Servidor"
        '
        'txtServer
        '
        Me.txtServer.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtServer.BackColor = System.Drawing.Color.DarkGray
        Me.txtServer.Bloqueado = False
        Me.txtServer.ButtonVisible = False
        Me.txtServer.Fecha = New Date(CType(0, Long))
        Me.txtServer.Hora = Nothing
        Me.txtServer.Location = New System.Drawing.Point(100, 12)
        Me.txtServer.MaxCaracteres = 0
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Oracion = True
        Me.txtServer.Password = False
        Me.txtServer.Size = New System.Drawing.Size(114, 20)
        Me.txtServer.TabIndex = 179
        Me.txtServer.Texto = ""
        Me.txtServer.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtServer.Valor = 0R
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(468, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(105, 13)
        Me.Label9.TabIndex = 200
        Me.Label9.Text = "Ruta del SQL Server"
        '
        'txtRutaSQL
        '
        Me.txtRutaSQL.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRutaSQL.BackColor = System.Drawing.Color.DarkGray
        Me.txtRutaSQL.Bloqueado = False
        Me.txtRutaSQL.ButtonVisible = True
        Me.txtRutaSQL.Fecha = New Date(CType(0, Long))
        Me.txtRutaSQL.Hora = Nothing
        Me.txtRutaSQL.Location = New System.Drawing.Point(471, 68)
        Me.txtRutaSQL.MaxCaracteres = 0
        Me.txtRutaSQL.Name = "txtRutaSQL"
        Me.txtRutaSQL.Oracion = True
        Me.txtRutaSQL.Password = False
        Me.txtRutaSQL.Size = New System.Drawing.Size(511, 20)
        Me.txtRutaSQL.TabIndex = 199
        Me.txtRutaSQL.Texto = ""
        Me.txtRutaSQL.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtRutaSQL.Valor = 0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(403, 153)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 13)
        Me.Label8.TabIndex = 201
        Me.Label8.Text = "Archivo de Respaldo"
        '
        'txtArchivo1
        '
        Me.txtArchivo1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo1.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo1.Bloqueado = False
        Me.txtArchivo1.ButtonVisible = True
        Me.txtArchivo1.Fecha = New Date(CType(0, Long))
        Me.txtArchivo1.Hora = Nothing
        Me.txtArchivo1.Location = New System.Drawing.Point(406, 171)
        Me.txtArchivo1.MaxCaracteres = 0
        Me.txtArchivo1.Name = "txtArchivo1"
        Me.txtArchivo1.Oracion = True
        Me.txtArchivo1.Password = False
        Me.txtArchivo1.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo1.TabIndex = 202
        Me.txtArchivo1.Texto = ""
        Me.txtArchivo1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo1.Valor = 0R
        '
        'txtArchivo2
        '
        Me.txtArchivo2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo2.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo2.Bloqueado = False
        Me.txtArchivo2.ButtonVisible = True
        Me.txtArchivo2.Fecha = New Date(CType(0, Long))
        Me.txtArchivo2.Hora = Nothing
        Me.txtArchivo2.Location = New System.Drawing.Point(406, 197)
        Me.txtArchivo2.MaxCaracteres = 0
        Me.txtArchivo2.Name = "txtArchivo2"
        Me.txtArchivo2.Oracion = True
        Me.txtArchivo2.Password = False
        Me.txtArchivo2.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo2.TabIndex = 206
        Me.txtArchivo2.Texto = ""
        Me.txtArchivo2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo2.Valor = 0R
        '
        'txtDB2
        '
        Me.txtDB2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB2.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB2.Bloqueado = False
        Me.txtDB2.ButtonVisible = False
        Me.txtDB2.Fecha = New Date(CType(0, Long))
        Me.txtDB2.Hora = Nothing
        Me.txtDB2.Location = New System.Drawing.Point(101, 199)
        Me.txtDB2.MaxCaracteres = 0
        Me.txtDB2.Name = "txtDB2"
        Me.txtDB2.Oracion = True
        Me.txtDB2.Password = False
        Me.txtDB2.Size = New System.Drawing.Size(114, 20)
        Me.txtDB2.TabIndex = 204
        Me.txtDB2.Texto = ""
        Me.txtDB2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB2.Valor = 0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 652)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1080, 24)
        Me.Panel1.TabIndex = 207
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(983, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 20
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Restaurar
        '
        Me.Restaurar.Location = New System.Drawing.Point(867, 537)
        Me.Restaurar.Name = "Restaurar"
        Me.Restaurar.Size = New System.Drawing.Size(115, 23)
        Me.Restaurar.TabIndex = 208
        Me.Restaurar.Text = "Restaurar"
        Me.Restaurar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(258, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 209
        Me.Label5.Text = "Archivo Lógico"
        '
        'txtLogico1
        '
        Me.txtLogico1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico1.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico1.Bloqueado = False
        Me.txtLogico1.ButtonVisible = False
        Me.txtLogico1.Fecha = New Date(CType(0, Long))
        Me.txtLogico1.Hora = Nothing
        Me.txtLogico1.Location = New System.Drawing.Point(261, 171)
        Me.txtLogico1.MaxCaracteres = 0
        Me.txtLogico1.Name = "txtLogico1"
        Me.txtLogico1.Oracion = True
        Me.txtLogico1.Password = False
        Me.txtLogico1.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico1.TabIndex = 210
        Me.txtLogico1.Texto = ""
        Me.txtLogico1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico1.Valor = 0R
        '
        'txtLogico2
        '
        Me.txtLogico2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico2.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico2.Bloqueado = False
        Me.txtLogico2.ButtonVisible = False
        Me.txtLogico2.Fecha = New Date(CType(0, Long))
        Me.txtLogico2.Hora = Nothing
        Me.txtLogico2.Location = New System.Drawing.Point(261, 199)
        Me.txtLogico2.MaxCaracteres = 0
        Me.txtLogico2.Name = "txtLogico2"
        Me.txtLogico2.Oracion = True
        Me.txtLogico2.Password = False
        Me.txtLogico2.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico2.TabIndex = 211
        Me.txtLogico2.Texto = ""
        Me.txtLogico2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico2.Valor = 0R
        '
        'txtLogico3
        '
        Me.txtLogico3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico3.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico3.Bloqueado = False
        Me.txtLogico3.ButtonVisible = False
        Me.txtLogico3.Fecha = New Date(CType(0, Long))
        Me.txtLogico3.Hora = Nothing
        Me.txtLogico3.Location = New System.Drawing.Point(261, 226)
        Me.txtLogico3.MaxCaracteres = 0
        Me.txtLogico3.Name = "txtLogico3"
        Me.txtLogico3.Oracion = True
        Me.txtLogico3.Password = False
        Me.txtLogico3.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico3.TabIndex = 214
        Me.txtLogico3.Texto = ""
        Me.txtLogico3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico3.Valor = 0R
        '
        'txtArchivo3
        '
        Me.txtArchivo3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo3.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo3.Bloqueado = False
        Me.txtArchivo3.ButtonVisible = True
        Me.txtArchivo3.Fecha = New Date(CType(0, Long))
        Me.txtArchivo3.Hora = Nothing
        Me.txtArchivo3.Location = New System.Drawing.Point(406, 224)
        Me.txtArchivo3.MaxCaracteres = 0
        Me.txtArchivo3.Name = "txtArchivo3"
        Me.txtArchivo3.Oracion = True
        Me.txtArchivo3.Password = False
        Me.txtArchivo3.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo3.TabIndex = 213
        Me.txtArchivo3.Texto = ""
        Me.txtArchivo3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo3.Valor = 0R
        '
        'txtDB3
        '
        Me.txtDB3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB3.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB3.Bloqueado = False
        Me.txtDB3.ButtonVisible = False
        Me.txtDB3.Fecha = New Date(CType(0, Long))
        Me.txtDB3.Hora = Nothing
        Me.txtDB3.Location = New System.Drawing.Point(101, 226)
        Me.txtDB3.MaxCaracteres = 0
        Me.txtDB3.Name = "txtDB3"
        Me.txtDB3.Oracion = True
        Me.txtDB3.Password = False
        Me.txtDB3.Size = New System.Drawing.Size(114, 20)
        Me.txtDB3.TabIndex = 212
        Me.txtDB3.Texto = ""
        Me.txtDB3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB3.Valor = 0R
        '
        'txtLogico4
        '
        Me.txtLogico4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico4.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico4.Bloqueado = False
        Me.txtLogico4.ButtonVisible = False
        Me.txtLogico4.Fecha = New Date(CType(0, Long))
        Me.txtLogico4.Hora = Nothing
        Me.txtLogico4.Location = New System.Drawing.Point(261, 252)
        Me.txtLogico4.MaxCaracteres = 0
        Me.txtLogico4.Name = "txtLogico4"
        Me.txtLogico4.Oracion = True
        Me.txtLogico4.Password = False
        Me.txtLogico4.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico4.TabIndex = 217
        Me.txtLogico4.Texto = ""
        Me.txtLogico4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico4.Valor = 0R
        '
        'txtArchivo4
        '
        Me.txtArchivo4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo4.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo4.Bloqueado = False
        Me.txtArchivo4.ButtonVisible = True
        Me.txtArchivo4.Fecha = New Date(CType(0, Long))
        Me.txtArchivo4.Hora = Nothing
        Me.txtArchivo4.Location = New System.Drawing.Point(406, 250)
        Me.txtArchivo4.MaxCaracteres = 0
        Me.txtArchivo4.Name = "txtArchivo4"
        Me.txtArchivo4.Oracion = True
        Me.txtArchivo4.Password = False
        Me.txtArchivo4.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo4.TabIndex = 216
        Me.txtArchivo4.Texto = ""
        Me.txtArchivo4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo4.Valor = 0R
        '
        'txtDB4
        '
        Me.txtDB4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB4.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB4.Bloqueado = False
        Me.txtDB4.ButtonVisible = False
        Me.txtDB4.Fecha = New Date(CType(0, Long))
        Me.txtDB4.Hora = Nothing
        Me.txtDB4.Location = New System.Drawing.Point(101, 252)
        Me.txtDB4.MaxCaracteres = 0
        Me.txtDB4.Name = "txtDB4"
        Me.txtDB4.Oracion = True
        Me.txtDB4.Password = False
        Me.txtDB4.Size = New System.Drawing.Size(114, 20)
        Me.txtDB4.TabIndex = 215
        Me.txtDB4.Texto = ""
        Me.txtDB4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB4.Valor = 0R
        '
        'txtLogico5
        '
        Me.txtLogico5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico5.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico5.Bloqueado = False
        Me.txtLogico5.ButtonVisible = False
        Me.txtLogico5.Fecha = New Date(CType(0, Long))
        Me.txtLogico5.Hora = Nothing
        Me.txtLogico5.Location = New System.Drawing.Point(261, 278)
        Me.txtLogico5.MaxCaracteres = 0
        Me.txtLogico5.Name = "txtLogico5"
        Me.txtLogico5.Oracion = True
        Me.txtLogico5.Password = False
        Me.txtLogico5.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico5.TabIndex = 220
        Me.txtLogico5.Texto = ""
        Me.txtLogico5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico5.Valor = 0R
        '
        'txtArchivo5
        '
        Me.txtArchivo5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo5.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo5.Bloqueado = False
        Me.txtArchivo5.ButtonVisible = True
        Me.txtArchivo5.Fecha = New Date(CType(0, Long))
        Me.txtArchivo5.Hora = Nothing
        Me.txtArchivo5.Location = New System.Drawing.Point(406, 276)
        Me.txtArchivo5.MaxCaracteres = 0
        Me.txtArchivo5.Name = "txtArchivo5"
        Me.txtArchivo5.Oracion = True
        Me.txtArchivo5.Password = False
        Me.txtArchivo5.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo5.TabIndex = 219
        Me.txtArchivo5.Texto = ""
        Me.txtArchivo5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo5.Valor = 0R
        '
        'txtDB5
        '
        Me.txtDB5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB5.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB5.Bloqueado = False
        Me.txtDB5.ButtonVisible = False
        Me.txtDB5.Fecha = New Date(CType(0, Long))
        Me.txtDB5.Hora = Nothing
        Me.txtDB5.Location = New System.Drawing.Point(101, 278)
        Me.txtDB5.MaxCaracteres = 0
        Me.txtDB5.Name = "txtDB5"
        Me.txtDB5.Oracion = True
        Me.txtDB5.Password = False
        Me.txtDB5.Size = New System.Drawing.Size(114, 20)
        Me.txtDB5.TabIndex = 218
        Me.txtDB5.Texto = ""
        Me.txtDB5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB5.Valor = 0R
        '
        'txtLogico6
        '
        Me.txtLogico6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico6.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico6.Bloqueado = False
        Me.txtLogico6.ButtonVisible = False
        Me.txtLogico6.Fecha = New Date(CType(0, Long))
        Me.txtLogico6.Hora = Nothing
        Me.txtLogico6.Location = New System.Drawing.Point(261, 304)
        Me.txtLogico6.MaxCaracteres = 0
        Me.txtLogico6.Name = "txtLogico6"
        Me.txtLogico6.Oracion = True
        Me.txtLogico6.Password = False
        Me.txtLogico6.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico6.TabIndex = 223
        Me.txtLogico6.Texto = ""
        Me.txtLogico6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico6.Valor = 0R
        '
        'txtArchivo6
        '
        Me.txtArchivo6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo6.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo6.Bloqueado = False
        Me.txtArchivo6.ButtonVisible = True
        Me.txtArchivo6.Fecha = New Date(CType(0, Long))
        Me.txtArchivo6.Hora = Nothing
        Me.txtArchivo6.Location = New System.Drawing.Point(406, 302)
        Me.txtArchivo6.MaxCaracteres = 0
        Me.txtArchivo6.Name = "txtArchivo6"
        Me.txtArchivo6.Oracion = True
        Me.txtArchivo6.Password = False
        Me.txtArchivo6.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo6.TabIndex = 222
        Me.txtArchivo6.Texto = ""
        Me.txtArchivo6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo6.Valor = 0R
        '
        'txtDB6
        '
        Me.txtDB6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB6.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB6.Bloqueado = False
        Me.txtDB6.ButtonVisible = False
        Me.txtDB6.Fecha = New Date(CType(0, Long))
        Me.txtDB6.Hora = Nothing
        Me.txtDB6.Location = New System.Drawing.Point(101, 304)
        Me.txtDB6.MaxCaracteres = 0
        Me.txtDB6.Name = "txtDB6"
        Me.txtDB6.Oracion = True
        Me.txtDB6.Password = False
        Me.txtDB6.Size = New System.Drawing.Size(114, 20)
        Me.txtDB6.TabIndex = 221
        Me.txtDB6.Texto = ""
        Me.txtDB6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB6.Valor = 0R
        '
        'txtLogico7
        '
        Me.txtLogico7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico7.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico7.Bloqueado = False
        Me.txtLogico7.ButtonVisible = False
        Me.txtLogico7.Fecha = New Date(CType(0, Long))
        Me.txtLogico7.Hora = Nothing
        Me.txtLogico7.Location = New System.Drawing.Point(261, 330)
        Me.txtLogico7.MaxCaracteres = 0
        Me.txtLogico7.Name = "txtLogico7"
        Me.txtLogico7.Oracion = True
        Me.txtLogico7.Password = False
        Me.txtLogico7.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico7.TabIndex = 226
        Me.txtLogico7.Texto = ""
        Me.txtLogico7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico7.Valor = 0R
        '
        'txtArchivo7
        '
        Me.txtArchivo7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo7.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo7.Bloqueado = False
        Me.txtArchivo7.ButtonVisible = True
        Me.txtArchivo7.Fecha = New Date(CType(0, Long))
        Me.txtArchivo7.Hora = Nothing
        Me.txtArchivo7.Location = New System.Drawing.Point(406, 328)
        Me.txtArchivo7.MaxCaracteres = 0
        Me.txtArchivo7.Name = "txtArchivo7"
        Me.txtArchivo7.Oracion = True
        Me.txtArchivo7.Password = False
        Me.txtArchivo7.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo7.TabIndex = 225
        Me.txtArchivo7.Texto = ""
        Me.txtArchivo7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo7.Valor = 0R
        '
        'txtDB7
        '
        Me.txtDB7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB7.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB7.Bloqueado = False
        Me.txtDB7.ButtonVisible = False
        Me.txtDB7.Fecha = New Date(CType(0, Long))
        Me.txtDB7.Hora = Nothing
        Me.txtDB7.Location = New System.Drawing.Point(101, 330)
        Me.txtDB7.MaxCaracteres = 0
        Me.txtDB7.Name = "txtDB7"
        Me.txtDB7.Oracion = True
        Me.txtDB7.Password = False
        Me.txtDB7.Size = New System.Drawing.Size(114, 20)
        Me.txtDB7.TabIndex = 224
        Me.txtDB7.Texto = ""
        Me.txtDB7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB7.Valor = 0R
        '
        'txtLogico8
        '
        Me.txtLogico8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico8.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico8.Bloqueado = False
        Me.txtLogico8.ButtonVisible = False
        Me.txtLogico8.Fecha = New Date(CType(0, Long))
        Me.txtLogico8.Hora = Nothing
        Me.txtLogico8.Location = New System.Drawing.Point(261, 356)
        Me.txtLogico8.MaxCaracteres = 0
        Me.txtLogico8.Name = "txtLogico8"
        Me.txtLogico8.Oracion = True
        Me.txtLogico8.Password = False
        Me.txtLogico8.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico8.TabIndex = 229
        Me.txtLogico8.Texto = ""
        Me.txtLogico8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico8.Valor = 0R
        '
        'txtArchivo8
        '
        Me.txtArchivo8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo8.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo8.Bloqueado = False
        Me.txtArchivo8.ButtonVisible = True
        Me.txtArchivo8.Fecha = New Date(CType(0, Long))
        Me.txtArchivo8.Hora = Nothing
        Me.txtArchivo8.Location = New System.Drawing.Point(406, 354)
        Me.txtArchivo8.MaxCaracteres = 0
        Me.txtArchivo8.Name = "txtArchivo8"
        Me.txtArchivo8.Oracion = True
        Me.txtArchivo8.Password = False
        Me.txtArchivo8.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo8.TabIndex = 228
        Me.txtArchivo8.Texto = ""
        Me.txtArchivo8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo8.Valor = 0R
        '
        'txtDB8
        '
        Me.txtDB8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB8.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB8.Bloqueado = False
        Me.txtDB8.ButtonVisible = False
        Me.txtDB8.Fecha = New Date(CType(0, Long))
        Me.txtDB8.Hora = Nothing
        Me.txtDB8.Location = New System.Drawing.Point(101, 356)
        Me.txtDB8.MaxCaracteres = 0
        Me.txtDB8.Name = "txtDB8"
        Me.txtDB8.Oracion = True
        Me.txtDB8.Password = False
        Me.txtDB8.Size = New System.Drawing.Size(114, 20)
        Me.txtDB8.TabIndex = 227
        Me.txtDB8.Texto = ""
        Me.txtDB8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB8.Valor = 0R
        '
        'txtLogico9
        '
        Me.txtLogico9.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico9.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico9.Bloqueado = False
        Me.txtLogico9.ButtonVisible = False
        Me.txtLogico9.Fecha = New Date(CType(0, Long))
        Me.txtLogico9.Hora = Nothing
        Me.txtLogico9.Location = New System.Drawing.Point(261, 382)
        Me.txtLogico9.MaxCaracteres = 0
        Me.txtLogico9.Name = "txtLogico9"
        Me.txtLogico9.Oracion = True
        Me.txtLogico9.Password = False
        Me.txtLogico9.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico9.TabIndex = 232
        Me.txtLogico9.Texto = ""
        Me.txtLogico9.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico9.Valor = 0R
        '
        'txtArchivo9
        '
        Me.txtArchivo9.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo9.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo9.Bloqueado = False
        Me.txtArchivo9.ButtonVisible = True
        Me.txtArchivo9.Fecha = New Date(CType(0, Long))
        Me.txtArchivo9.Hora = Nothing
        Me.txtArchivo9.Location = New System.Drawing.Point(406, 380)
        Me.txtArchivo9.MaxCaracteres = 0
        Me.txtArchivo9.Name = "txtArchivo9"
        Me.txtArchivo9.Oracion = True
        Me.txtArchivo9.Password = False
        Me.txtArchivo9.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo9.TabIndex = 231
        Me.txtArchivo9.Texto = ""
        Me.txtArchivo9.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo9.Valor = 0R
        '
        'txtDB9
        '
        Me.txtDB9.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB9.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB9.Bloqueado = False
        Me.txtDB9.ButtonVisible = False
        Me.txtDB9.Fecha = New Date(CType(0, Long))
        Me.txtDB9.Hora = Nothing
        Me.txtDB9.Location = New System.Drawing.Point(101, 382)
        Me.txtDB9.MaxCaracteres = 0
        Me.txtDB9.Name = "txtDB9"
        Me.txtDB9.Oracion = True
        Me.txtDB9.Password = False
        Me.txtDB9.Size = New System.Drawing.Size(114, 20)
        Me.txtDB9.TabIndex = 230
        Me.txtDB9.Texto = ""
        Me.txtDB9.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB9.Valor = 0R
        '
        'txtLogico10
        '
        Me.txtLogico10.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico10.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico10.Bloqueado = False
        Me.txtLogico10.ButtonVisible = False
        Me.txtLogico10.Fecha = New Date(CType(0, Long))
        Me.txtLogico10.Hora = Nothing
        Me.txtLogico10.Location = New System.Drawing.Point(261, 408)
        Me.txtLogico10.MaxCaracteres = 0
        Me.txtLogico10.Name = "txtLogico10"
        Me.txtLogico10.Oracion = True
        Me.txtLogico10.Password = False
        Me.txtLogico10.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico10.TabIndex = 235
        Me.txtLogico10.Texto = ""
        Me.txtLogico10.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico10.Valor = 0R
        '
        'txtArchivo10
        '
        Me.txtArchivo10.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo10.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo10.Bloqueado = False
        Me.txtArchivo10.ButtonVisible = True
        Me.txtArchivo10.Fecha = New Date(CType(0, Long))
        Me.txtArchivo10.Hora = Nothing
        Me.txtArchivo10.Location = New System.Drawing.Point(406, 406)
        Me.txtArchivo10.MaxCaracteres = 0
        Me.txtArchivo10.Name = "txtArchivo10"
        Me.txtArchivo10.Oracion = True
        Me.txtArchivo10.Password = False
        Me.txtArchivo10.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo10.TabIndex = 234
        Me.txtArchivo10.Texto = ""
        Me.txtArchivo10.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo10.Valor = 0R
        '
        'txtDB10
        '
        Me.txtDB10.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB10.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB10.Bloqueado = False
        Me.txtDB10.ButtonVisible = False
        Me.txtDB10.Fecha = New Date(CType(0, Long))
        Me.txtDB10.Hora = Nothing
        Me.txtDB10.Location = New System.Drawing.Point(101, 408)
        Me.txtDB10.MaxCaracteres = 0
        Me.txtDB10.Name = "txtDB10"
        Me.txtDB10.Oracion = True
        Me.txtDB10.Password = False
        Me.txtDB10.Size = New System.Drawing.Size(114, 20)
        Me.txtDB10.TabIndex = 233
        Me.txtDB10.Texto = ""
        Me.txtDB10.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB10.Valor = 0R
        '
        'txtLogico11
        '
        Me.txtLogico11.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico11.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico11.Bloqueado = False
        Me.txtLogico11.ButtonVisible = False
        Me.txtLogico11.Fecha = New Date(CType(0, Long))
        Me.txtLogico11.Hora = Nothing
        Me.txtLogico11.Location = New System.Drawing.Point(261, 434)
        Me.txtLogico11.MaxCaracteres = 0
        Me.txtLogico11.Name = "txtLogico11"
        Me.txtLogico11.Oracion = True
        Me.txtLogico11.Password = False
        Me.txtLogico11.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico11.TabIndex = 238
        Me.txtLogico11.Texto = ""
        Me.txtLogico11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico11.Valor = 0R
        '
        'txtArchivo11
        '
        Me.txtArchivo11.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo11.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo11.Bloqueado = False
        Me.txtArchivo11.ButtonVisible = True
        Me.txtArchivo11.Fecha = New Date(CType(0, Long))
        Me.txtArchivo11.Hora = Nothing
        Me.txtArchivo11.Location = New System.Drawing.Point(406, 432)
        Me.txtArchivo11.MaxCaracteres = 0
        Me.txtArchivo11.Name = "txtArchivo11"
        Me.txtArchivo11.Oracion = True
        Me.txtArchivo11.Password = False
        Me.txtArchivo11.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo11.TabIndex = 237
        Me.txtArchivo11.Texto = ""
        Me.txtArchivo11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo11.Valor = 0R
        '
        'txtDB11
        '
        Me.txtDB11.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB11.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB11.Bloqueado = False
        Me.txtDB11.ButtonVisible = False
        Me.txtDB11.Fecha = New Date(CType(0, Long))
        Me.txtDB11.Hora = Nothing
        Me.txtDB11.Location = New System.Drawing.Point(101, 434)
        Me.txtDB11.MaxCaracteres = 0
        Me.txtDB11.Name = "txtDB11"
        Me.txtDB11.Oracion = True
        Me.txtDB11.Password = False
        Me.txtDB11.Size = New System.Drawing.Size(114, 20)
        Me.txtDB11.TabIndex = 236
        Me.txtDB11.Texto = ""
        Me.txtDB11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB11.Valor = 0R
        '
        'txtLogico12
        '
        Me.txtLogico12.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico12.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico12.Bloqueado = False
        Me.txtLogico12.ButtonVisible = False
        Me.txtLogico12.Fecha = New Date(CType(0, Long))
        Me.txtLogico12.Hora = Nothing
        Me.txtLogico12.Location = New System.Drawing.Point(261, 460)
        Me.txtLogico12.MaxCaracteres = 0
        Me.txtLogico12.Name = "txtLogico12"
        Me.txtLogico12.Oracion = True
        Me.txtLogico12.Password = False
        Me.txtLogico12.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico12.TabIndex = 241
        Me.txtLogico12.Texto = ""
        Me.txtLogico12.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico12.Valor = 0R
        '
        'txtArchivo12
        '
        Me.txtArchivo12.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo12.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo12.Bloqueado = False
        Me.txtArchivo12.ButtonVisible = True
        Me.txtArchivo12.Fecha = New Date(CType(0, Long))
        Me.txtArchivo12.Hora = Nothing
        Me.txtArchivo12.Location = New System.Drawing.Point(406, 458)
        Me.txtArchivo12.MaxCaracteres = 0
        Me.txtArchivo12.Name = "txtArchivo12"
        Me.txtArchivo12.Oracion = True
        Me.txtArchivo12.Password = False
        Me.txtArchivo12.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo12.TabIndex = 240
        Me.txtArchivo12.Texto = ""
        Me.txtArchivo12.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo12.Valor = 0R
        '
        'txtDB12
        '
        Me.txtDB12.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB12.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB12.Bloqueado = False
        Me.txtDB12.ButtonVisible = False
        Me.txtDB12.Fecha = New Date(CType(0, Long))
        Me.txtDB12.Hora = Nothing
        Me.txtDB12.Location = New System.Drawing.Point(101, 460)
        Me.txtDB12.MaxCaracteres = 0
        Me.txtDB12.Name = "txtDB12"
        Me.txtDB12.Oracion = True
        Me.txtDB12.Password = False
        Me.txtDB12.Size = New System.Drawing.Size(114, 20)
        Me.txtDB12.TabIndex = 239
        Me.txtDB12.Texto = ""
        Me.txtDB12.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB12.Valor = 0R
        '
        'txtLogico13
        '
        Me.txtLogico13.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLogico13.BackColor = System.Drawing.Color.DarkGray
        Me.txtLogico13.Bloqueado = False
        Me.txtLogico13.ButtonVisible = False
        Me.txtLogico13.Fecha = New Date(CType(0, Long))
        Me.txtLogico13.Hora = Nothing
        Me.txtLogico13.Location = New System.Drawing.Point(261, 486)
        Me.txtLogico13.MaxCaracteres = 0
        Me.txtLogico13.Name = "txtLogico13"
        Me.txtLogico13.Oracion = True
        Me.txtLogico13.Password = False
        Me.txtLogico13.Size = New System.Drawing.Size(114, 20)
        Me.txtLogico13.TabIndex = 244
        Me.txtLogico13.Texto = ""
        Me.txtLogico13.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtLogico13.Valor = 0R
        '
        'txtArchivo13
        '
        Me.txtArchivo13.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArchivo13.BackColor = System.Drawing.Color.DarkGray
        Me.txtArchivo13.Bloqueado = False
        Me.txtArchivo13.ButtonVisible = True
        Me.txtArchivo13.Fecha = New Date(CType(0, Long))
        Me.txtArchivo13.Hora = Nothing
        Me.txtArchivo13.Location = New System.Drawing.Point(406, 484)
        Me.txtArchivo13.MaxCaracteres = 0
        Me.txtArchivo13.Name = "txtArchivo13"
        Me.txtArchivo13.Oracion = True
        Me.txtArchivo13.Password = False
        Me.txtArchivo13.Size = New System.Drawing.Size(576, 20)
        Me.txtArchivo13.TabIndex = 243
        Me.txtArchivo13.Texto = ""
        Me.txtArchivo13.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtArchivo13.Valor = 0R
        '
        'txtDB13
        '
        Me.txtDB13.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDB13.BackColor = System.Drawing.Color.DarkGray
        Me.txtDB13.Bloqueado = False
        Me.txtDB13.ButtonVisible = False
        Me.txtDB13.Fecha = New Date(CType(0, Long))
        Me.txtDB13.Hora = Nothing
        Me.txtDB13.Location = New System.Drawing.Point(101, 486)
        Me.txtDB13.MaxCaracteres = 0
        Me.txtDB13.Name = "txtDB13"
        Me.txtDB13.Oracion = True
        Me.txtDB13.Password = False
        Me.txtDB13.Size = New System.Drawing.Size(114, 20)
        Me.txtDB13.TabIndex = 242
        Me.txtDB13.Texto = ""
        Me.txtDB13.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtDB13.Valor = 0R
        '
        'img1
        '
        Me.img1.Image = My.Resources.Resources.knewstuff
        Me.img1.Location = New System.Drawing.Point(71, 173)
        Me.img1.Name = "img1"
        Me.img1.Size = New System.Drawing.Size(16, 16)
        Me.img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img1.TabIndex = 245
        Me.img1.TabStop = False
        Me.img1.Visible = False
        '
        'img2
        '
        Me.img2.Image = My.Resources.Resources.knewstuff
        Me.img2.Location = New System.Drawing.Point(71, 203)
        Me.img2.Name = "img2"
        Me.img2.Size = New System.Drawing.Size(16, 16)
        Me.img2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img2.TabIndex = 246
        Me.img2.TabStop = False
        Me.img2.Visible = False
        '
        'img3
        '
        Me.img3.Image = My.Resources.Resources.knewstuff
        Me.img3.Location = New System.Drawing.Point(71, 228)
        Me.img3.Name = "img3"
        Me.img3.Size = New System.Drawing.Size(16, 16)
        Me.img3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img3.TabIndex = 247
        Me.img3.TabStop = False
        Me.img3.Visible = False
        '
        'img4
        '
        Me.img4.Image = My.Resources.Resources.knewstuff
        Me.img4.Location = New System.Drawing.Point(71, 254)
        Me.img4.Name = "img4"
        Me.img4.Size = New System.Drawing.Size(16, 16)
        Me.img4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img4.TabIndex = 248
        Me.img4.TabStop = False
        Me.img4.Visible = False
        '
        'img5
        '
        Me.img5.Image = My.Resources.Resources.knewstuff
        Me.img5.Location = New System.Drawing.Point(71, 278)
        Me.img5.Name = "img5"
        Me.img5.Size = New System.Drawing.Size(16, 16)
        Me.img5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img5.TabIndex = 249
        Me.img5.TabStop = False
        Me.img5.Visible = False
        '
        'img6
        '
        Me.img6.Image = My.Resources.Resources.knewstuff
        Me.img6.Location = New System.Drawing.Point(71, 304)
        Me.img6.Name = "img6"
        Me.img6.Size = New System.Drawing.Size(16, 16)
        Me.img6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img6.TabIndex = 250
        Me.img6.TabStop = False
        Me.img6.Visible = False
        '
        'img7
        '
        Me.img7.Image = My.Resources.Resources.knewstuff
        Me.img7.Location = New System.Drawing.Point(71, 330)
        Me.img7.Name = "img7"
        Me.img7.Size = New System.Drawing.Size(16, 16)
        Me.img7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img7.TabIndex = 251
        Me.img7.TabStop = False
        Me.img7.Visible = False
        '
        'img8
        '
        Me.img8.Image = My.Resources.Resources.knewstuff
        Me.img8.Location = New System.Drawing.Point(71, 356)
        Me.img8.Name = "img8"
        Me.img8.Size = New System.Drawing.Size(16, 16)
        Me.img8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img8.TabIndex = 252
        Me.img8.TabStop = False
        Me.img8.Visible = False
        '
        'img9
        '
        Me.img9.Image = My.Resources.Resources.knewstuff
        Me.img9.Location = New System.Drawing.Point(71, 382)
        Me.img9.Name = "img9"
        Me.img9.Size = New System.Drawing.Size(16, 16)
        Me.img9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img9.TabIndex = 253
        Me.img9.TabStop = False
        Me.img9.Visible = False
        '
        'img10
        '
        Me.img10.Image = My.Resources.Resources.knewstuff
        Me.img10.Location = New System.Drawing.Point(71, 408)
        Me.img10.Name = "img10"
        Me.img10.Size = New System.Drawing.Size(16, 16)
        Me.img10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img10.TabIndex = 254
        Me.img10.TabStop = False
        Me.img10.Visible = False
        '
        'img11
        '
        Me.img11.Image = My.Resources.Resources.knewstuff
        Me.img11.Location = New System.Drawing.Point(71, 434)
        Me.img11.Name = "img11"
        Me.img11.Size = New System.Drawing.Size(16, 16)
        Me.img11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img11.TabIndex = 255
        Me.img11.TabStop = False
        Me.img11.Visible = False
        '
        'img12
        '
        Me.img12.Image = My.Resources.Resources.knewstuff
        Me.img12.Location = New System.Drawing.Point(71, 460)
        Me.img12.Name = "img12"
        Me.img12.Size = New System.Drawing.Size(16, 16)
        Me.img12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img12.TabIndex = 256
        Me.img12.TabStop = False
        Me.img12.Visible = False
        '
        'img13
        '
        Me.img13.Image = My.Resources.Resources.knewstuff
        Me.img13.Location = New System.Drawing.Point(71, 486)
        Me.img13.Name = "img13"
        Me.img13.Size = New System.Drawing.Size(16, 16)
        Me.img13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img13.TabIndex = 257
        Me.img13.TabStop = False
        Me.img13.Visible = False
        '
        'frmRestauraSysalor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1080, 676)
        Me.Controls.Add(Me.img13)
        Me.Controls.Add(Me.img12)
        Me.Controls.Add(Me.img11)
        Me.Controls.Add(Me.img10)
        Me.Controls.Add(Me.img9)
        Me.Controls.Add(Me.img8)
        Me.Controls.Add(Me.img7)
        Me.Controls.Add(Me.img6)
        Me.Controls.Add(Me.img5)
        Me.Controls.Add(Me.img4)
        Me.Controls.Add(Me.img3)
        Me.Controls.Add(Me.img2)
        Me.Controls.Add(Me.img1)
        Me.Controls.Add(Me.txtLogico13)
        Me.Controls.Add(Me.txtArchivo13)
        Me.Controls.Add(Me.txtDB13)
        Me.Controls.Add(Me.txtLogico12)
        Me.Controls.Add(Me.txtArchivo12)
        Me.Controls.Add(Me.txtDB12)
        Me.Controls.Add(Me.txtLogico11)
        Me.Controls.Add(Me.txtArchivo11)
        Me.Controls.Add(Me.txtDB11)
        Me.Controls.Add(Me.txtLogico10)
        Me.Controls.Add(Me.txtArchivo10)
        Me.Controls.Add(Me.txtDB10)
        Me.Controls.Add(Me.txtLogico9)
        Me.Controls.Add(Me.txtArchivo9)
        Me.Controls.Add(Me.txtDB9)
        Me.Controls.Add(Me.txtLogico8)
        Me.Controls.Add(Me.txtArchivo8)
        Me.Controls.Add(Me.txtDB8)
        Me.Controls.Add(Me.txtLogico7)
        Me.Controls.Add(Me.txtArchivo7)
        Me.Controls.Add(Me.txtDB7)
        Me.Controls.Add(Me.txtLogico6)
        Me.Controls.Add(Me.txtArchivo6)
        Me.Controls.Add(Me.txtDB6)
        Me.Controls.Add(Me.txtLogico5)
        Me.Controls.Add(Me.txtArchivo5)
        Me.Controls.Add(Me.txtDB5)
        Me.Controls.Add(Me.txtLogico4)
        Me.Controls.Add(Me.txtArchivo4)
        Me.Controls.Add(Me.txtDB4)
        Me.Controls.Add(Me.txtLogico3)
        Me.Controls.Add(Me.txtArchivo3)
        Me.Controls.Add(Me.txtDB3)
        Me.Controls.Add(Me.txtLogico2)
        Me.Controls.Add(Me.txtLogico1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Restaurar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtArchivo2)
        Me.Controls.Add(Me.txtDB2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtArchivo1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtRutaSQL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.txtDB1)
        Me.Name = "frmRestauraSysalor"
        Me.Text = "frmRestauraSysalor"
        Me.Panel1.ResumeLayout(False)
        CType(Me.img1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As ClassLibrary1.UserControl1
    Friend WithEvents txtUsername As ClassLibrary1.UserControl1
    Friend WithEvents txtDB1 As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtServer As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRutaSQL As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtArchivo1 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo2 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB2 As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Restaurar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLogico1 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico2 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico3 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo3 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB3 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico4 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo4 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB4 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico5 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo5 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB5 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico6 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo6 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB6 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico7 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo7 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB7 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico8 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo8 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB8 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico9 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo9 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB9 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico10 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo10 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB10 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico11 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo11 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB11 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico12 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo12 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB12 As ClassLibrary1.UserControl1
    Friend WithEvents txtLogico13 As ClassLibrary1.UserControl1
    Friend WithEvents txtArchivo13 As ClassLibrary1.UserControl1
    Friend WithEvents txtDB13 As ClassLibrary1.UserControl1
    Friend WithEvents img1 As System.Windows.Forms.PictureBox
    Friend WithEvents img2 As System.Windows.Forms.PictureBox
    Friend WithEvents img3 As System.Windows.Forms.PictureBox
    Friend WithEvents img4 As System.Windows.Forms.PictureBox
    Friend WithEvents img5 As System.Windows.Forms.PictureBox
    Friend WithEvents img6 As System.Windows.Forms.PictureBox
    Friend WithEvents img7 As System.Windows.Forms.PictureBox
    Friend WithEvents img8 As System.Windows.Forms.PictureBox
    Friend WithEvents img9 As System.Windows.Forms.PictureBox
    Friend WithEvents img10 As System.Windows.Forms.PictureBox
    Friend WithEvents img11 As System.Windows.Forms.PictureBox
    Friend WithEvents img12 As System.Windows.Forms.PictureBox
    Friend WithEvents img13 As System.Windows.Forms.PictureBox
End Class
