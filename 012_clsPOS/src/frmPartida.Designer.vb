<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartida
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
        Me.txtCantidad = New BigText.UserControl1()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtPrecio = New BigText.UserControl1()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtCodigo = New BigText.UserControl1()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnKG = New System.Windows.Forms.Button()
        Me.btnPieza = New System.Windows.Forms.Button()
        Me.btnCaja = New System.Windows.Forms.Button()
        Me.btnManojo = New System.Windows.Forms.Button()
        Me.btnArpilla = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCantidad
        '
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(206, 70)
        Me.txtCantidad.MaxCaracteres = 0
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Size = New System.Drawing.Size(86, 30)
        Me.txtCantidad.SoloNumeros = True
        Me.txtCantidad.TabIndex = 11
        Me.txtCantidad.Texto = "1"
        Me.txtCantidad.TipoCaja = BigText.UserControl1.TipoDato.Numeros
        Me.txtCantidad.Valor = Nothing
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(206, 53)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(70, 16)
        Me.lblCantidad.TabIndex = 10
        Me.lblCantidad.Text = "Cantidad"
        '
        'txtPrecio
        '
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(316, 70)
        Me.txtPrecio.MaxCaracteres = 0
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Size = New System.Drawing.Size(86, 30)
        Me.txtPrecio.SoloNumeros = False
        Me.txtPrecio.TabIndex = 13
        Me.txtPrecio.Texto = Nothing
        Me.txtPrecio.TipoCaja = BigText.UserControl1.TipoDato.Numeros
        Me.txtPrecio.Valor = Nothing
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(29, 9)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(33, 25)
        Me.lblDescripcion.TabIndex = 7
        Me.lblDescripcion.Text = "   "
        '
        'txtCodigo
        '
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(24, 70)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(160, 30)
        Me.txtCodigo.SoloNumeros = False
        Me.txtCodigo.TabIndex = 9
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = BigText.UserControl1.TipoDato.Factura
        Me.txtCodigo.Valor = Nothing
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(316, 53)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(53, 16)
        Me.lblPrecio.TabIndex = 12
        Me.lblPrecio.Text = "Precio"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(24, 53)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(58, 16)
        Me.lblCodigo.TabIndex = 8
        Me.lblCodigo.Text = "Codigo"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GrayText
        Me.Panel2.Controls.Add(Me.btnKG)
        Me.Panel2.Controls.Add(Me.btnPieza)
        Me.Panel2.Controls.Add(Me.btnCaja)
        Me.Panel2.Controls.Add(Me.btnManojo)
        Me.Panel2.Controls.Add(Me.btnArpilla)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 163)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(491, 46)
        Me.Panel2.TabIndex = 130
        '
        'btnKG
        '
        Me.btnKG.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnKG.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKG.Location = New System.Drawing.Point(59, 0)
        Me.btnKG.Name = "btnKG"
        Me.btnKG.Size = New System.Drawing.Size(74, 46)
        Me.btnKG.TabIndex = 18
        Me.btnKG.Text = "KG"
        Me.btnKG.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKG.UseVisualStyleBackColor = True
        '
        'btnPieza
        '
        Me.btnPieza.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPieza.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPieza.Location = New System.Drawing.Point(133, 0)
        Me.btnPieza.Name = "btnPieza"
        Me.btnPieza.Size = New System.Drawing.Size(74, 46)
        Me.btnPieza.TabIndex = 17
        Me.btnPieza.Text = "Pieza"
        Me.btnPieza.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPieza.UseVisualStyleBackColor = True
        '
        'btnCaja
        '
        Me.btnCaja.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCaja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCaja.Location = New System.Drawing.Point(207, 0)
        Me.btnCaja.Name = "btnCaja"
        Me.btnCaja.Size = New System.Drawing.Size(74, 46)
        Me.btnCaja.TabIndex = 16
        Me.btnCaja.Text = "Caja"
        Me.btnCaja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCaja.UseVisualStyleBackColor = True
        '
        'btnManojo
        '
        Me.btnManojo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnManojo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnManojo.Location = New System.Drawing.Point(281, 0)
        Me.btnManojo.Name = "btnManojo"
        Me.btnManojo.Size = New System.Drawing.Size(74, 46)
        Me.btnManojo.TabIndex = 15
        Me.btnManojo.Text = "Manojo"
        Me.btnManojo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnManojo.UseVisualStyleBackColor = True
        '
        'btnArpilla
        '
        Me.btnArpilla.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnArpilla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnArpilla.Location = New System.Drawing.Point(355, 0)
        Me.btnArpilla.Name = "btnArpilla"
        Me.btnArpilla.Size = New System.Drawing.Size(74, 46)
        Me.btnArpilla.TabIndex = 11
        Me.btnArpilla.Text = "Arpilla"
        Me.btnArpilla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnArpilla.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsPOS.My.Resources.Resources.close2
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCerrar.Location = New System.Drawing.Point(429, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(62, 46)
        Me.btnCerrar.TabIndex = 14
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmPartida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(491, 209)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.lblCantidad)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.lblCodigo)
        Me.Name = "frmPartida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Añadir partida"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCantidad As BigText.UserControl1
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As BigText.UserControl1
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As BigText.UserControl1
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnArpilla As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnPieza As System.Windows.Forms.Button
    Friend WithEvents btnCaja As System.Windows.Forms.Button
    Friend WithEvents btnManojo As System.Windows.Forms.Button
    Friend WithEvents btnKG As System.Windows.Forms.Button
End Class
