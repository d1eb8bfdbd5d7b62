<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracionPantallas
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
        Me.cboAyudaPOS = New System.Windows.Forms.ComboBox()
        Me.cboAyudaFacturacion = New System.Windows.Forms.ComboBox()
        Me.cboAyudaCompras = New System.Windows.Forms.ComboBox()
        Me.cboAyudaAlmacen = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnDelConf = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pantalla Ayuda POS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Pantalla Ayuda Facturación"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Pantalla Ayuda Compras"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 215)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Pantalla Ayuda Doctos Almácen"
        '
        'cboAyudaPOS
        '
        Me.cboAyudaPOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAyudaPOS.FormattingEnabled = True
        Me.cboAyudaPOS.Location = New System.Drawing.Point(15, 33)
        Me.cboAyudaPOS.Name = "cboAyudaPOS"
        Me.cboAyudaPOS.Size = New System.Drawing.Size(217, 21)
        Me.cboAyudaPOS.TabIndex = 3
        '
        'cboAyudaFacturacion
        '
        Me.cboAyudaFacturacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAyudaFacturacion.FormattingEnabled = True
        Me.cboAyudaFacturacion.Location = New System.Drawing.Point(15, 95)
        Me.cboAyudaFacturacion.Name = "cboAyudaFacturacion"
        Me.cboAyudaFacturacion.Size = New System.Drawing.Size(217, 21)
        Me.cboAyudaFacturacion.TabIndex = 4
        '
        'cboAyudaCompras
        '
        Me.cboAyudaCompras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAyudaCompras.FormattingEnabled = True
        Me.cboAyudaCompras.Location = New System.Drawing.Point(15, 159)
        Me.cboAyudaCompras.Name = "cboAyudaCompras"
        Me.cboAyudaCompras.Size = New System.Drawing.Size(217, 21)
        Me.cboAyudaCompras.TabIndex = 5
        '
        'cboAyudaAlmacen
        '
        Me.cboAyudaAlmacen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAyudaAlmacen.FormattingEnabled = True
        Me.cboAyudaAlmacen.Location = New System.Drawing.Point(15, 231)
        Me.cboAyudaAlmacen.Name = "cboAyudaAlmacen"
        Me.cboAyudaAlmacen.Size = New System.Drawing.Size(217, 21)
        Me.cboAyudaAlmacen.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnDelConf)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 281)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(325, 24)
        Me.Panel1.TabIndex = 77
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(157, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(84, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(241, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(84, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnDelConf
        '
        Me.btnDelConf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDelConf.Image = My.Resources.Resources._1359766439_notification_error_mini
        Me.btnDelConf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelConf.Location = New System.Drawing.Point(0, 0)
        Me.btnDelConf.Name = "btnDelConf"
        Me.btnDelConf.Size = New System.Drawing.Size(76, 24)
        Me.btnDelConf.TabIndex = 53
        Me.btnDelConf.Text = "Elim Conf"
        Me.btnDelConf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDelConf.UseVisualStyleBackColor = True
        '
        'frmConfiguracionPantallas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 305)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboAyudaAlmacen)
        Me.Controls.Add(Me.cboAyudaCompras)
        Me.Controls.Add(Me.cboAyudaFacturacion)
        Me.Controls.Add(Me.cboAyudaPOS)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmConfiguracionPantallas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración Pantallas de Ayuda"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboAyudaPOS As System.Windows.Forms.ComboBox
    Friend WithEvents cboAyudaFacturacion As System.Windows.Forms.ComboBox
    Friend WithEvents cboAyudaCompras As System.Windows.Forms.ComboBox
    Friend WithEvents cboAyudaAlmacen As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnDelConf As System.Windows.Forms.Button
End Class
