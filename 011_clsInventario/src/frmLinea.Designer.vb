<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLinea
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
        Me.txtLinea = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOrden = New ClassLibrary1.UserControl1
        Me.Img1 = New System.Windows.Forms.PictureBox
        Me.lblLibreNum1 = New System.Windows.Forms.Label
        Me.txtImagen = New ClassLibrary1.UserControl1
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLinea
        '
        Me.txtLinea.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLinea.Azul = False
        Me.txtLinea.BackColor = System.Drawing.SystemColors.Control
        Me.txtLinea.Bloqueado = False
        Me.txtLinea.ButtonVisible = False
        Me.txtLinea.Fecha = New Date(0)
        Me.txtLinea.Hora = Nothing
        Me.txtLinea.Location = New System.Drawing.Point(77, 12)
        Me.txtLinea.MaxCaracteres = 10
        Me.txtLinea.Name = "txtLinea"
        Me.txtLinea.Oracion = False
        Me.txtLinea.Password = False
        Me.txtLinea.PoderEscribir = True
        Me.txtLinea.Rojo = False
        Me.txtLinea.Size = New System.Drawing.Size(100, 20)
        Me.txtLinea.TabIndex = 1
        Me.txtLinea.Texto = ""
        Me.txtLinea.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtLinea.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Linea"
        '
        'txtOrden
        '
        Me.txtOrden.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtOrden.Azul = False
        Me.txtOrden.BackColor = System.Drawing.SystemColors.Control
        Me.txtOrden.Bloqueado = False
        Me.txtOrden.ButtonVisible = False
        Me.txtOrden.Fecha = New Date(0)
        Me.txtOrden.Hora = Nothing
        Me.txtOrden.Location = New System.Drawing.Point(77, 38)
        Me.txtOrden.MaxCaracteres = 16
        Me.txtOrden.Name = "txtOrden"
        Me.txtOrden.Oracion = False
        Me.txtOrden.Password = False
        Me.txtOrden.PoderEscribir = True
        Me.txtOrden.Rojo = False
        Me.txtOrden.Size = New System.Drawing.Size(49, 20)
        Me.txtOrden.TabIndex = 3
        Me.txtOrden.Texto = Nothing
        Me.txtOrden.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtOrden.Valor = 0
        '
        'Img1
        '
        Me.Img1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Img1.Location = New System.Drawing.Point(77, 90)
        Me.Img1.Name = "Img1"
        Me.Img1.Size = New System.Drawing.Size(100, 100)
        Me.Img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Img1.TabIndex = 86
        Me.Img1.TabStop = False
        '
        'lblLibreNum1
        '
        Me.lblLibreNum1.AutoSize = True
        Me.lblLibreNum1.Location = New System.Drawing.Point(29, 41)
        Me.lblLibreNum1.Name = "lblLibreNum1"
        Me.lblLibreNum1.Size = New System.Drawing.Size(36, 13)
        Me.lblLibreNum1.TabIndex = 2
        Me.lblLibreNum1.Text = "Orden"
        '
        'txtImagen
        '
        Me.txtImagen.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtImagen.Azul = False
        Me.txtImagen.BackColor = System.Drawing.SystemColors.Control
        Me.txtImagen.Bloqueado = False
        Me.txtImagen.ButtonVisible = True
        Me.txtImagen.Fecha = New Date(0)
        Me.txtImagen.Hora = Nothing
        Me.txtImagen.Location = New System.Drawing.Point(77, 64)
        Me.txtImagen.MaxCaracteres = 100
        Me.txtImagen.Name = "txtImagen"
        Me.txtImagen.Oracion = True
        Me.txtImagen.Password = False
        Me.txtImagen.PoderEscribir = False
        Me.txtImagen.Rojo = False
        Me.txtImagen.Size = New System.Drawing.Size(140, 20)
        Me.txtImagen.TabIndex = 5
        Me.txtImagen.Texto = ""
        Me.txtImagen.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtImagen.Valor = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 206)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(241, 24)
        Me.Panel1.TabIndex = 88
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsInventario.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(91, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 24)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsInventario.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(166, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(75, 24)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Imágen"
        '
        'frmLinea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(241, 230)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtImagen)
        Me.Controls.Add(Me.txtOrden)
        Me.Controls.Add(Me.Img1)
        Me.Controls.Add(Me.lblLibreNum1)
        Me.Controls.Add(Me.txtLinea)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "frmLinea"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alta/edición de línea"
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLinea As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOrden As ClassLibrary1.UserControl1
    Friend WithEvents Img1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblLibreNum1 As System.Windows.Forms.Label
    Friend WithEvents txtImagen As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
