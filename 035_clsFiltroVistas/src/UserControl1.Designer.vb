<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtFinal = New ClassLibrary1.UserControl1()
        Me.cboFiltro = New System.Windows.Forms.ComboBox()
        Me.txtInicial = New ClassLibrary1.UserControl1()
        Me.lblCampo = New System.Windows.Forms.Label()
        Me.optVerdadero = New System.Windows.Forms.RadioButton()
        Me.optFalso = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'txtFinal
        '
        Me.txtFinal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFinal.BackColor = System.Drawing.SystemColors.Control
        Me.txtFinal.ButtonVisible = False
        Me.txtFinal.Fecha = New Date(CType(0, Long))
        Me.txtFinal.Hora = Nothing
        Me.txtFinal.Location = New System.Drawing.Point(428, 3)
        Me.txtFinal.MaxCaracteres = 0
        Me.txtFinal.Name = "txtFinal"
        Me.txtFinal.Oracion = False
        Me.txtFinal.Password = False
        Me.txtFinal.Size = New System.Drawing.Size(110, 20)
        Me.txtFinal.TabIndex = 0
        Me.txtFinal.Texto = Nothing
        Me.txtFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFinal.Valor = 0R
        Me.txtFinal.Visible = False
        '
        'cboFiltro
        '
        Me.cboFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiltro.FormattingEnabled = True
        Me.cboFiltro.Location = New System.Drawing.Point(158, 3)
        Me.cboFiltro.Name = "cboFiltro"
        Me.cboFiltro.Size = New System.Drawing.Size(148, 21)
        Me.cboFiltro.TabIndex = 36
        '
        'txtInicial
        '
        Me.txtInicial.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtInicial.BackColor = System.Drawing.SystemColors.Control
        Me.txtInicial.ButtonVisible = False
        Me.txtInicial.Fecha = New Date(CType(0, Long))
        Me.txtInicial.Hora = Nothing
        Me.txtInicial.Location = New System.Drawing.Point(312, 3)
        Me.txtInicial.MaxCaracteres = 0
        Me.txtInicial.Name = "txtInicial"
        Me.txtInicial.Oracion = False
        Me.txtInicial.Password = False
        Me.txtInicial.Size = New System.Drawing.Size(110, 20)
        Me.txtInicial.TabIndex = 0
        Me.txtInicial.Texto = Nothing
        Me.txtInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtInicial.Valor = 0R
        '
        'lblCampo
        '
        Me.lblCampo.AutoSize = True
        Me.lblCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCampo.Location = New System.Drawing.Point(4, 7)
        Me.lblCampo.Name = "lblCampo"
        Me.lblCampo.Size = New System.Drawing.Size(61, 13)
        Me.lblCampo.TabIndex = 40
        Me.lblCampo.Text = "Filtrar por"
        '
        'optVerdadero
        '
        Me.optVerdadero.AutoSize = True
        Me.optVerdadero.Checked = True
        Me.optVerdadero.Location = New System.Drawing.Point(314, 5)
        Me.optVerdadero.Name = "optVerdadero"
        Me.optVerdadero.Size = New System.Drawing.Size(74, 17)
        Me.optVerdadero.TabIndex = 41
        Me.optVerdadero.TabStop = True
        Me.optVerdadero.Text = "Verdadero"
        Me.optVerdadero.UseVisualStyleBackColor = True
        Me.optVerdadero.Visible = False
        '
        'optFalso
        '
        Me.optFalso.AutoSize = True
        Me.optFalso.Location = New System.Drawing.Point(399, 5)
        Me.optFalso.Name = "optFalso"
        Me.optFalso.Size = New System.Drawing.Size(50, 17)
        Me.optFalso.TabIndex = 41
        Me.optFalso.Text = "Falso"
        Me.optFalso.UseVisualStyleBackColor = True
        Me.optFalso.Visible = False
        '
        'UserControl1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.optFalso)
        Me.Controls.Add(Me.optVerdadero)
        Me.Controls.Add(Me.lblCampo)
        Me.Controls.Add(Me.cboFiltro)
        Me.Controls.Add(Me.txtInicial)
        Me.Controls.Add(Me.txtFinal)
        Me.Name = "UserControl1"
        Me.Size = New System.Drawing.Size(567, 28)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFinal As ClassLibrary1.UserControl1
    Friend WithEvents cboFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents txtInicial As ClassLibrary1.UserControl1
    Friend WithEvents lblCampo As System.Windows.Forms.Label
    Friend WithEvents optVerdadero As System.Windows.Forms.RadioButton
    Friend WithEvents optFalso As System.Windows.Forms.RadioButton

End Class
