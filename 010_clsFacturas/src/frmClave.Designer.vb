<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClave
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtClave = New ClassLibrary1.UserControl1()
        Me.txtAutorizacion = New ClassLibrary1.UserControl1()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Folio"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Cliente"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Clave"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Clave Autorización"
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.Color.DarkGray
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(123, 26)
        Me.txtFolio.MaxCaracteres = 0
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.Size = New System.Drawing.Size(58, 20)
        Me.txtFolio.TabIndex = 4
        Me.txtFolio.Texto = Nothing
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFolio.Valor = 0.0R
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.Color.DarkGray
        Me.txtCliente.ButtonVisible = False
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(123, 55)
        Me.txtCliente.MaxCaracteres = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(58, 20)
        Me.txtCliente.TabIndex = 4
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCliente.Valor = 0.0R
        '
        'txtClave
        '
        Me.txtClave.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClave.BackColor = System.Drawing.Color.DarkGray
        Me.txtClave.ButtonVisible = False
        Me.txtClave.Fecha = New Date(CType(0, Long))
        Me.txtClave.Hora = Nothing
        Me.txtClave.Location = New System.Drawing.Point(123, 101)
        Me.txtClave.MaxCaracteres = 0
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Oracion = False
        Me.txtClave.Password = False
        Me.txtClave.Size = New System.Drawing.Size(93, 20)
        Me.txtClave.TabIndex = 4
        Me.txtClave.Texto = Nothing
        Me.txtClave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtClave.Valor = 0.0R
        '
        'txtAutorizacion
        '
        Me.txtAutorizacion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAutorizacion.BackColor = System.Drawing.Color.DarkGray
        Me.txtAutorizacion.ButtonVisible = False
        Me.txtAutorizacion.Fecha = New Date(CType(0, Long))
        Me.txtAutorizacion.Hora = Nothing
        Me.txtAutorizacion.Location = New System.Drawing.Point(123, 141)
        Me.txtAutorizacion.MaxCaracteres = 0
        Me.txtAutorizacion.Name = "txtAutorizacion"
        Me.txtAutorizacion.Oracion = False
        Me.txtAutorizacion.Password = False
        Me.txtAutorizacion.Size = New System.Drawing.Size(93, 20)
        Me.txtAutorizacion.TabIndex = 4
        Me.txtAutorizacion.Texto = Nothing
        Me.txtAutorizacion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtAutorizacion.Valor = 0.0R
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(209, 38)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(48, 23)
        Me.btnGenerar.TabIndex = 5
        Me.btnGenerar.Text = "Button1"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'frmClave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 223)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.txtAutorizacion)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmClave"
        Me.Text = "frmClave"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtClave As ClassLibrary1.UserControl1
    Friend WithEvents txtAutorizacion As ClassLibrary1.UserControl1
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
End Class
