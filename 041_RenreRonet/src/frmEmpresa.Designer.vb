<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmpresa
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
        Me.txtBaseDatos = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNombre = New ClassLibrary1.UserControl1()
        Me.txtRFC = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbserver = New System.Windows.Forms.ComboBox()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtContraseña = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBaseDatos
        '
        Me.txtBaseDatos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtBaseDatos.BackColor = System.Drawing.SystemColors.Control
        Me.txtBaseDatos.ButtonVisible = False
        Me.txtBaseDatos.Fecha = New Date(CType(0, Long))
        Me.txtBaseDatos.Hora = Nothing
        Me.txtBaseDatos.Location = New System.Drawing.Point(105, 130)
        Me.txtBaseDatos.MaxCaracteres = 255
        Me.txtBaseDatos.Name = "txtBaseDatos"
        Me.txtBaseDatos.Oracion = True
        Me.txtBaseDatos.Password = False
        Me.txtBaseDatos.Size = New System.Drawing.Size(140, 20)
        Me.txtBaseDatos.TabIndex = 8
        Me.txtBaseDatos.Texto = Nothing
        Me.txtBaseDatos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextBox
        Me.txtBaseDatos.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 134)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Base de datos"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 162)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(531, 24)
        Me.Panel1.TabIndex = 131
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(337, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 9
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(434, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 10
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(56, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nombre"
        '
        'txtNombre
        '
        Me.txtNombre.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombre.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombre.ButtonVisible = False
        Me.txtNombre.Fecha = New Date(CType(0, Long))
        Me.txtNombre.Hora = Nothing
        Me.txtNombre.Location = New System.Drawing.Point(105, 41)
        Me.txtNombre.MaxCaracteres = 255
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Oracion = False
        Me.txtNombre.Password = False
        Me.txtNombre.Size = New System.Drawing.Size(410, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.Texto = Nothing
        Me.txtNombre.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextBox
        Me.txtNombre.Valor = 0.0R
        '
        'txtRFC
        '
        Me.txtRFC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFC.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFC.ButtonVisible = False
        Me.txtRFC.Fecha = New Date(CType(0, Long))
        Me.txtRFC.Hora = Nothing
        Me.txtRFC.Location = New System.Drawing.Point(105, 15)
        Me.txtRFC.MaxCaracteres = 16
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Oracion = False
        Me.txtRFC.Password = False
        Me.txtRFC.Size = New System.Drawing.Size(140, 20)
        Me.txtRFC.TabIndex = 1
        Me.txtRFC.Texto = Nothing
        Me.txtRFC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextBox
        Me.txtRFC.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(72, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "RFC"
        '
        'cmbserver
        '
        Me.cmbserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbserver.FormattingEnabled = True
        Me.cmbserver.Location = New System.Drawing.Point(105, 75)
        Me.cmbserver.Name = "cmbserver"
        Me.cmbserver.Size = New System.Drawing.Size(223, 23)
        Me.cmbserver.TabIndex = 5
        '
        'btnShow
        '
        Me.btnShow.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnShow.Location = New System.Drawing.Point(335, 75)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(30, 22)
        Me.btnShow.TabIndex = 6
        Me.btnShow.TabStop = False
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(30, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Servidor SQL"
        '
        'txtContraseña
        '
        Me.txtContraseña.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtContraseña.BackColor = System.Drawing.SystemColors.Control
        Me.txtContraseña.ButtonVisible = False
        Me.txtContraseña.Fecha = New Date(CType(0, Long))
        Me.txtContraseña.Hora = Nothing
        Me.txtContraseña.Location = New System.Drawing.Point(105, 102)
        Me.txtContraseña.MaxCaracteres = 255
        Me.txtContraseña.Name = "txtContraseña"
        Me.txtContraseña.Oracion = True
        Me.txtContraseña.Password = False
        Me.txtContraseña.Size = New System.Drawing.Size(140, 20)
        Me.txtContraseña.TabIndex = 133
        Me.txtContraseña.Texto = Nothing
        Me.txtContraseña.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextBox
        Me.txtContraseña.Valor = 0.0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 132
        Me.Label5.Text = "Contraseña sa"
        '
        'frmEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(531, 186)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtContraseña)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbserver)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBaseDatos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtRFC)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "frmEmpresa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alta de Empresa"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBaseDatos As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents txtRFC As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmbserver As System.Windows.Forms.ComboBox
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContraseña As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
