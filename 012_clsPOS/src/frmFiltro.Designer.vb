<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltro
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
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtDescripcionCodigo = New ClassLibrary1.UserControl1()
        Me.txtNombre = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescripción = New ClassLibrary1.UserControl1()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaF.Bloqueado = False
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(204, 12)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaF.TabIndex = 2
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaF.Valor = 0.0R
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(98, 13)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaI.TabIndex = 1
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaI.Valor = 0.0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Del Periodo"
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(98, 48)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.Size = New System.Drawing.Size(95, 20)
        Me.txtCodigo.TabIndex = 4
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.[String]
        Me.txtCodigo.Valor = 0.0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(44, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Código"
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(98, 135)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 9
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.[String]
        Me.txtCliente.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Clave Cliente"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 181)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(487, 24)
        Me.Panel1.TabIndex = 93
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(293, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 11
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(390, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 12
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtDescripcionCodigo
        '
        Me.txtDescripcionCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcionCodigo.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescripcionCodigo.Bloqueado = False
        Me.txtDescripcionCodigo.ButtonVisible = False
        Me.txtDescripcionCodigo.Enabled = False
        Me.txtDescripcionCodigo.Fecha = New Date(CType(0, Long))
        Me.txtDescripcionCodigo.Hora = Nothing
        Me.txtDescripcionCodigo.Location = New System.Drawing.Point(203, 47)
        Me.txtDescripcionCodigo.MaxCaracteres = 0
        Me.txtDescripcionCodigo.Name = "txtDescripcionCodigo"
        Me.txtDescripcionCodigo.Oracion = False
        Me.txtDescripcionCodigo.Password = False
        Me.txtDescripcionCodigo.Size = New System.Drawing.Size(272, 20)
        Me.txtDescripcionCodigo.TabIndex = 5
        Me.txtDescripcionCodigo.Texto = Nothing
        Me.txtDescripcionCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.[String]
        Me.txtDescripcionCodigo.Valor = 0.0R
        '
        'txtNombre
        '
        Me.txtNombre.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombre.BackColor = System.Drawing.Color.DarkGray
        Me.txtNombre.Bloqueado = False
        Me.txtNombre.ButtonVisible = False
        Me.txtNombre.Enabled = False
        Me.txtNombre.Fecha = New Date(CType(0, Long))
        Me.txtNombre.Hora = Nothing
        Me.txtNombre.Location = New System.Drawing.Point(204, 136)
        Me.txtNombre.MaxCaracteres = 0
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Oracion = False
        Me.txtNombre.Password = False
        Me.txtNombre.Size = New System.Drawing.Size(272, 20)
        Me.txtNombre.TabIndex = 10
        Me.txtNombre.Texto = Nothing
        Me.txtNombre.TipoCaja = ClassLibrary1.UserControl1.TipoDato.[String]
        Me.txtNombre.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Descripción"
        '
        'txtDescripción
        '
        Me.txtDescripción.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripción.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescripción.Bloqueado = False
        Me.txtDescripción.ButtonVisible = False
        Me.txtDescripción.Fecha = New Date(CType(0, Long))
        Me.txtDescripción.Hora = Nothing
        Me.txtDescripción.Location = New System.Drawing.Point(98, 92)
        Me.txtDescripción.MaxCaracteres = 0
        Me.txtDescripción.Name = "txtDescripción"
        Me.txtDescripción.Oracion = False
        Me.txtDescripción.Password = False
        Me.txtDescripción.Size = New System.Drawing.Size(377, 20)
        Me.txtDescripción.TabIndex = 7
        Me.txtDescripción.Texto = Nothing
        Me.txtDescripción.TipoCaja = ClassLibrary1.UserControl1.TipoDato.[String]
        Me.txtDescripción.Valor = 0.0R
        '
        'frmFiltro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(487, 205)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDescripción)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtDescripcionCodigo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFechaF)
        Me.Controls.Add(Me.txtFechaI)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Name = "frmFiltro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filtro de ventas"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtDescripcionCodigo As ClassLibrary1.UserControl1
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescripción As ClassLibrary1.UserControl1
End Class
