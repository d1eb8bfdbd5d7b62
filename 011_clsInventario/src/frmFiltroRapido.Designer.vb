<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroRapido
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
        Me.radCodigo = New System.Windows.Forms.RadioButton()
        Me.radDescripcion = New System.Windows.Forms.RadioButton()
        Me.txtBuscar = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.radRangos = New System.Windows.Forms.RadioButton()
        Me.txtDesde = New ClassLibrary1.UserControl1()
        Me.txtHasta = New ClassLibrary1.UserControl1()
        Me.lblAl = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'radCodigo
        '
        Me.radCodigo.AutoSize = True
        Me.radCodigo.Location = New System.Drawing.Point(13, 17)
        Me.radCodigo.Name = "radCodigo"
        Me.radCodigo.Size = New System.Drawing.Size(133, 17)
        Me.radCodigo.TabIndex = 1
        Me.radCodigo.Text = "[F5] Buscar por Código"
        Me.radCodigo.UseVisualStyleBackColor = True
        '
        'radDescripcion
        '
        Me.radDescripcion.AutoSize = True
        Me.radDescripcion.Checked = True
        Me.radDescripcion.Location = New System.Drawing.Point(13, 40)
        Me.radDescripcion.Name = "radDescripcion"
        Me.radDescripcion.Size = New System.Drawing.Size(156, 17)
        Me.radDescripcion.TabIndex = 2
        Me.radDescripcion.TabStop = True
        Me.radDescripcion.Text = "[F6] Buscar por Descripción"
        Me.radDescripcion.UseVisualStyleBackColor = True
        '
        'txtBuscar
        '
        Me.txtBuscar.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtBuscar.BackColor = System.Drawing.Color.DarkGray
        Me.txtBuscar.Bloqueado = False
        Me.txtBuscar.ButtonVisible = False
        Me.txtBuscar.Fecha = New Date(CType(0, Long))
        Me.txtBuscar.Hora = Nothing
        Me.txtBuscar.Location = New System.Drawing.Point(13, 99)
        Me.txtBuscar.MaxCaracteres = 0
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Oracion = False
        Me.txtBuscar.Password = False
        Me.txtBuscar.PoderEscribir = True
        Me.txtBuscar.Size = New System.Drawing.Size(259, 20)
        Me.txtBuscar.TabIndex = 0
        Me.txtBuscar.Texto = Nothing
        Me.txtBuscar.TipoCaja = ClassLibrary1.UserControl1.TipoDato.String
        Me.txtBuscar.Valor = 0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 128)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 24)
        Me.Panel1.TabIndex = 85
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsInventario.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(90, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        Me.btnAceptar.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsInventario.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(187, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'radRangos
        '
        Me.radRangos.AutoSize = True
        Me.radRangos.Location = New System.Drawing.Point(13, 63)
        Me.radRangos.Name = "radRangos"
        Me.radRangos.Size = New System.Drawing.Size(134, 17)
        Me.radRangos.TabIndex = 86
        Me.radRangos.Text = "[F7] Rango de Códigos"
        Me.radRangos.UseVisualStyleBackColor = True
        '
        'txtDesde
        '
        Me.txtDesde.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesde.BackColor = System.Drawing.Color.DarkGray
        Me.txtDesde.Bloqueado = False
        Me.txtDesde.ButtonVisible = False
        Me.txtDesde.Fecha = New Date(CType(0, Long))
        Me.txtDesde.Hora = Nothing
        Me.txtDesde.Location = New System.Drawing.Point(30, 99)
        Me.txtDesde.MaxCaracteres = 0
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Oracion = False
        Me.txtDesde.Password = False
        Me.txtDesde.PoderEscribir = True
        Me.txtDesde.Size = New System.Drawing.Size(95, 20)
        Me.txtDesde.TabIndex = 87
        Me.txtDesde.Texto = Nothing
        Me.txtDesde.TipoCaja = ClassLibrary1.UserControl1.TipoDato.String
        Me.txtDesde.Valor = 0R
        Me.txtDesde.Visible = False
        '
        'txtHasta
        '
        Me.txtHasta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHasta.BackColor = System.Drawing.Color.DarkGray
        Me.txtHasta.Bloqueado = False
        Me.txtHasta.ButtonVisible = False
        Me.txtHasta.Fecha = New Date(CType(0, Long))
        Me.txtHasta.Hora = Nothing
        Me.txtHasta.Location = New System.Drawing.Point(150, 99)
        Me.txtHasta.MaxCaracteres = 0
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Oracion = False
        Me.txtHasta.Password = False
        Me.txtHasta.PoderEscribir = True
        Me.txtHasta.Size = New System.Drawing.Size(95, 20)
        Me.txtHasta.TabIndex = 87
        Me.txtHasta.Texto = Nothing
        Me.txtHasta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.String
        Me.txtHasta.Valor = 0R
        Me.txtHasta.Visible = False
        '
        'lblAl
        '
        Me.lblAl.AutoSize = True
        Me.lblAl.Location = New System.Drawing.Point(129, 102)
        Me.lblAl.Name = "lblAl"
        Me.lblAl.Size = New System.Drawing.Size(15, 13)
        Me.lblAl.TabIndex = 88
        Me.lblAl.Text = "al"
        Me.lblAl.Visible = False
        '
        'frmFiltroRapido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(284, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAl)
        Me.Controls.Add(Me.txtHasta)
        Me.Controls.Add(Me.txtDesde)
        Me.Controls.Add(Me.radRangos)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.radDescripcion)
        Me.Controls.Add(Me.radCodigo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmFiltroRapido"
        Me.Opacity = 0.77R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filtro rápido"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents radCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents radDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents txtBuscar As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents radRangos As System.Windows.Forms.RadioButton
    Friend WithEvents txtDesde As ClassLibrary1.UserControl1
    Friend WithEvents txtHasta As ClassLibrary1.UserControl1
    Friend WithEvents lblAl As System.Windows.Forms.Label
End Class
