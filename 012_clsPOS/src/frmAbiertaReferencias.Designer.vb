<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbiertaReferencias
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
        Me.lblTxt1 = New System.Windows.Forms.Label
        Me.txtMesa = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAtiende = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCliente = New ClassLibrary1.UserControl1
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTxt1
        '
        Me.lblTxt1.AutoSize = True
        Me.lblTxt1.Location = New System.Drawing.Point(19, 20)
        Me.lblTxt1.Name = "lblTxt1"
        Me.lblTxt1.Size = New System.Drawing.Size(33, 13)
        Me.lblTxt1.TabIndex = 0
        Me.lblTxt1.Text = "Mesa"
        Me.lblTxt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMesa
        '
        Me.txtMesa.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMesa.BackColor = System.Drawing.Color.DarkGray
        Me.txtMesa.Bloqueado = False
        Me.txtMesa.ButtonVisible = False
        Me.txtMesa.Fecha = New Date(CType(0, Long))
        Me.txtMesa.Hora = Nothing
        Me.txtMesa.Location = New System.Drawing.Point(22, 36)
        Me.txtMesa.MaxCaracteres = 5
        Me.txtMesa.Name = "txtMesa"
        Me.txtMesa.Oracion = False
        Me.txtMesa.Password = False
        Me.txtMesa.Size = New System.Drawing.Size(82, 20)
        Me.txtMesa.TabIndex = 1
        Me.txtMesa.Texto = Nothing
        Me.txtMesa.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtMesa.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Atiende"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAtiende
        '
        Me.txtAtiende.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAtiende.BackColor = System.Drawing.Color.DarkGray
        Me.txtAtiende.Bloqueado = False
        Me.txtAtiende.ButtonVisible = False
        Me.txtAtiende.Fecha = New Date(CType(0, Long))
        Me.txtAtiende.Hora = Nothing
        Me.txtAtiende.Location = New System.Drawing.Point(22, 90)
        Me.txtAtiende.MaxCaracteres = 20
        Me.txtAtiende.Name = "txtAtiende"
        Me.txtAtiende.Oracion = False
        Me.txtAtiende.Password = False
        Me.txtAtiende.Size = New System.Drawing.Size(215, 20)
        Me.txtAtiende.TabIndex = 3
        Me.txtAtiende.Texto = Nothing
        Me.txtAtiende.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtAtiende.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.Color.DarkGray
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = False
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(22, 149)
        Me.txtCliente.MaxCaracteres = 50
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(215, 20)
        Me.txtCliente.TabIndex = 5
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCliente.Valor = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 194)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(251, 24)
        Me.Panel1.TabIndex = 143
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(57, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(154, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmAbiertaReferencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(251, 218)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAtiende)
        Me.Controls.Add(Me.lblTxt1)
        Me.Controls.Add(Me.txtMesa)
        Me.KeyPreview = True
        Me.Name = "frmAbiertaReferencias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datos Generales"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTxt1 As System.Windows.Forms.Label
    Friend WithEvents txtMesa As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAtiende As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
