<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPagoServicios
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
        Me.panelDown = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblCambio = New System.Windows.Forms.Label()
        Me.txtDescripcion = New BigText.UserControl1()
        Me.txtPrecio = New BigText.UserControl1()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtComision = New BigText.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.panelDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelDown
        '
        Me.panelDown.BackColor = System.Drawing.Color.DimGray
        Me.panelDown.Controls.Add(Me.btnAceptar)
        Me.panelDown.Controls.Add(Me.btnCerrar)
        Me.panelDown.Controls.Add(Me.lblCambio)
        Me.panelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelDown.Location = New System.Drawing.Point(0, 172)
        Me.panelDown.Name = "panelDown"
        Me.panelDown.Size = New System.Drawing.Size(781, 46)
        Me.panelDown.TabIndex = 6
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsPOS.My.Resources.Resources.check_mark
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAceptar.Location = New System.Drawing.Point(657, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 46)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsPOS.My.Resources.Resources.close2
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCerrar.Location = New System.Drawing.Point(719, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(62, 46)
        Me.btnCerrar.TabIndex = 8
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblCambio
        '
        Me.lblCambio.AutoSize = True
        Me.lblCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCambio.ForeColor = System.Drawing.Color.White
        Me.lblCambio.Location = New System.Drawing.Point(825, 3)
        Me.lblCambio.Name = "lblCambio"
        Me.lblCambio.Size = New System.Drawing.Size(48, 13)
        Me.lblCambio.TabIndex = 5
        Me.lblCambio.Text = "Cambio"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = True
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(33, 55)
        Me.txtDescripcion.MaxCaracteres = 100
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Size = New System.Drawing.Size(533, 30)
        Me.txtDescripcion.SoloNumeros = False
        Me.txtDescripcion.TabIndex = 1
        Me.txtDescripcion.Texto = Nothing
        Me.txtDescripcion.TipoCaja = BigText.UserControl1.TipoDato.Texto
        Me.txtDescripcion.Valor = 0.0R
        '
        'txtPrecio
        '
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(680, 55)
        Me.txtPrecio.MaxCaracteres = 0
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Size = New System.Drawing.Size(86, 30)
        Me.txtPrecio.SoloNumeros = False
        Me.txtPrecio.TabIndex = 3
        Me.txtPrecio.Texto = Nothing
        Me.txtPrecio.TipoCaja = BigText.UserControl1.TipoDato.Dinero
        Me.txtPrecio.Valor = 0.0R
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(680, 38)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(53, 16)
        Me.lblPrecio.TabIndex = 2
        Me.lblPrecio.Text = "Precio"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(35, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descripción"
        '
        'txtComision
        '
        Me.txtComision.Bloqueado = False
        Me.txtComision.ButtonVisible = False
        Me.txtComision.Enabled = False
        Me.txtComision.Fecha = New Date(CType(0, Long))
        Me.txtComision.Hora = Nothing
        Me.txtComision.Location = New System.Drawing.Point(680, 121)
        Me.txtComision.MaxCaracteres = 0
        Me.txtComision.Name = "txtComision"
        Me.txtComision.Oracion = False
        Me.txtComision.Password = False
        Me.txtComision.PoderEscribir = True
        Me.txtComision.Size = New System.Drawing.Size(86, 30)
        Me.txtComision.SoloNumeros = False
        Me.txtComision.TabIndex = 5
        Me.txtComision.Texto = Nothing
        Me.txtComision.TipoCaja = BigText.UserControl1.TipoDato.Dinero
        Me.txtComision.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(680, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Comisión"
        '
        'frmPagoServicios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(781, 218)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtComision)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.panelDown)
        Me.Name = "frmPagoServicios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPagoServicios"
        Me.panelDown.ResumeLayout(False)
        Me.panelDown.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panelDown As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblCambio As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As BigText.UserControl1
    Friend WithEvents txtPrecio As BigText.UserControl1
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtComision As BigText.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
