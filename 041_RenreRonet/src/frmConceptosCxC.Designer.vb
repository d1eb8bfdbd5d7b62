<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConceptosCxC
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
        Me.components = New System.ComponentModel.Container()
        Me.txtConcepto = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optCargo = New System.Windows.Forms.RadioButton()
        Me.optAbono = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkPrevio = New System.Windows.Forms.CheckBox()
        Me.chkCajon = New System.Windows.Forms.CheckBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.chkAuto = New System.Windows.Forms.CheckBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtConcepto
        '
        Me.txtConcepto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtConcepto.BackColor = System.Drawing.SystemColors.Control
        Me.txtConcepto.Bloqueado = False
        Me.txtConcepto.ButtonVisible = False
        Me.txtConcepto.Fecha = New Date(CType(0, Long))
        Me.txtConcepto.Hora = Nothing
        Me.txtConcepto.Location = New System.Drawing.Point(86, 117)
        Me.txtConcepto.MaxCaracteres = 10
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Oracion = False
        Me.txtConcepto.Password = False
        Me.txtConcepto.PoderEscribir = True
        Me.txtConcepto.Size = New System.Drawing.Size(77, 20)
        Me.txtConcepto.TabIndex = 6
        Me.txtConcepto.Texto = ""
        Me.txtConcepto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Todos_los_caracteres
        Me.txtConcepto.Valor = 0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Movimiento tipo"
        '
        'optCargo
        '
        Me.optCargo.AutoSize = True
        Me.optCargo.Checked = True
        Me.optCargo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.optCargo.Location = New System.Drawing.Point(126, 12)
        Me.optCargo.Name = "optCargo"
        Me.optCargo.Size = New System.Drawing.Size(53, 17)
        Me.optCargo.TabIndex = 1
        Me.optCargo.TabStop = True
        Me.optCargo.Text = "Cargo"
        Me.optCargo.UseVisualStyleBackColor = True
        '
        'optAbono
        '
        Me.optAbono.AutoSize = True
        Me.optAbono.Location = New System.Drawing.Point(185, 13)
        Me.optAbono.Name = "optAbono"
        Me.optAbono.Size = New System.Drawing.Size(56, 17)
        Me.optAbono.TabIndex = 2
        Me.optAbono.TabStop = True
        Me.optAbono.Text = "Abono"
        Me.optAbono.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Concepto"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(86, 143)
        Me.txtDescripcion.MaxCaracteres = 20
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Size = New System.Drawing.Size(237, 20)
        Me.txtDescripcion.TabIndex = 8
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Todos_los_caracteres
        Me.txtDescripcion.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 146)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Descripción"
        '
        'chkPrevio
        '
        Me.chkPrevio.AutoSize = True
        Me.chkPrevio.Location = New System.Drawing.Point(86, 49)
        Me.chkPrevio.Name = "chkPrevio"
        Me.chkPrevio.Size = New System.Drawing.Size(157, 17)
        Me.chkPrevio.TabIndex = 3
        Me.chkPrevio.Text = "Requiere documento previo"
        Me.chkPrevio.UseVisualStyleBackColor = True
        '
        'chkCajon
        '
        Me.chkCajon.AutoSize = True
        Me.chkCajon.Enabled = False
        Me.chkCajon.Location = New System.Drawing.Point(16, 209)
        Me.chkCajon.Name = "chkCajon"
        Me.chkCajon.Size = New System.Drawing.Size(147, 17)
        Me.chkCajon.TabIndex = 9
        Me.chkCajon.Text = "Afecta cajón de monedas"
        Me.chkCajon.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 247)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(420, 24)
        Me.Panel2.TabIndex = 32
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.RenreRo.net.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(226, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.RenreRo.net.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(323, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 11
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'chkAuto
        '
        Me.chkAuto.AutoSize = True
        Me.chkAuto.Location = New System.Drawing.Point(86, 81)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(227, 17)
        Me.chkAuto.TabIndex = 4
        Me.chkAuto.Text = "Se genera automaticamente desde Ventas"
        Me.chkAuto.UseVisualStyleBackColor = True
        '
        'frmConceptosCxC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 271)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAuto)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkCajon)
        Me.Controls.Add(Me.chkPrevio)
        Me.Controls.Add(Me.optAbono)
        Me.Controls.Add(Me.optCargo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.txtConcepto)
        Me.KeyPreview = True
        Me.Name = "frmConceptosCxC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conceptos CxC"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtConcepto As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optCargo As System.Windows.Forms.RadioButton
    Friend WithEvents optAbono As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkPrevio As System.Windows.Forms.CheckBox
    Friend WithEvents chkCajon As System.Windows.Forms.CheckBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents chkAuto As System.Windows.Forms.CheckBox
End Class
