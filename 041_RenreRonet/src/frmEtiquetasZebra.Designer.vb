<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEtiquetasZebra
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
        Me.lblCodigoF = New System.Windows.Forms.Label()
        Me.lblCodigoI = New System.Windows.Forms.Label()
        Me.lstLineas = New System.Windows.Forms.ListBox()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radLineas = New System.Windows.Forms.RadioButton()
        Me.radCodigos = New System.Windows.Forms.RadioButton()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.txtFormato = New ClassLibrary1.UserControl1()
        Me.txtCodigoI = New ClassLibrary1.UserControl1()
        Me.txtCodigoF = New ClassLibrary1.UserControl1()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCodigoF
        '
        Me.lblCodigoF.AutoSize = True
        Me.lblCodigoF.Enabled = False
        Me.lblCodigoF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoF.Location = New System.Drawing.Point(186, 103)
        Me.lblCodigoF.Name = "lblCodigoF"
        Me.lblCodigoF.Size = New System.Drawing.Size(65, 13)
        Me.lblCodigoF.TabIndex = 6
        Me.lblCodigoF.Text = "Código Final"
        '
        'lblCodigoI
        '
        Me.lblCodigoI.AutoSize = True
        Me.lblCodigoI.Enabled = False
        Me.lblCodigoI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoI.Location = New System.Drawing.Point(181, 77)
        Me.lblCodigoI.Name = "lblCodigoI"
        Me.lblCodigoI.Size = New System.Drawing.Size(70, 13)
        Me.lblCodigoI.TabIndex = 4
        Me.lblCodigoI.Text = "Código Inicial"
        '
        'lstLineas
        '
        Me.lstLineas.FormattingEnabled = True
        Me.lstLineas.Location = New System.Drawing.Point(12, 74)
        Me.lstLineas.Name = "lstLineas"
        Me.lstLineas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLineas.Size = New System.Drawing.Size(112, 134)
        Me.lstLineas.TabIndex = 3
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(9, 58)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(110, 13)
        Me.lblLineas.TabIndex = 2
        Me.lblLineas.Text = "Mostrar solo las lineas"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 306)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(376, 24)
        Me.Panel2.TabIndex = 85
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(182, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 10
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(279, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 11
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 252)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Selección del Formato de Impresión"
        '
        'radLineas
        '
        Me.radLineas.AutoSize = True
        Me.radLineas.Checked = True
        Me.radLineas.Location = New System.Drawing.Point(12, 14)
        Me.radLineas.Name = "radLineas"
        Me.radLineas.Size = New System.Drawing.Size(112, 17)
        Me.radLineas.TabIndex = 0
        Me.radLineas.TabStop = True
        Me.radLineas.Text = "Imprimir por Lineas"
        Me.radLineas.UseVisualStyleBackColor = True
        '
        'radCodigos
        '
        Me.radCodigos.AutoSize = True
        Me.radCodigos.Location = New System.Drawing.Point(184, 13)
        Me.radCodigos.Name = "radCodigos"
        Me.radCodigos.Size = New System.Drawing.Size(118, 17)
        Me.radCodigos.TabIndex = 1
        Me.radCodigos.Text = "Imprimir por códigos"
        Me.radCodigos.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'txtFormato
        '
        Me.txtFormato.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato.ButtonVisible = True
        Me.txtFormato.Fecha = New Date(CType(0, Long))
        Me.txtFormato.Hora = Nothing
        Me.txtFormato.Location = New System.Drawing.Point(11, 268)
        Me.txtFormato.MaxCaracteres = 255
        Me.txtFormato.Name = "txtFormato"
        Me.txtFormato.Oracion = True
        Me.txtFormato.Password = False
        Me.txtFormato.Size = New System.Drawing.Size(357, 20)
        Me.txtFormato.TabIndex = 9
        Me.txtFormato.Texto = Nothing
        Me.txtFormato.TipoCaja = ClassLibrary1.UserControl1.TipoDato._Texto
        Me.txtFormato.Valor = 0.0R
        '
        'txtCodigoI
        '
        Me.txtCodigoI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoI.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoI.ButtonVisible = True
        Me.txtCodigoI.Enabled = False
        Me.txtCodigoI.Fecha = New Date(CType(0, Long))
        Me.txtCodigoI.Hora = Nothing
        Me.txtCodigoI.Location = New System.Drawing.Point(256, 74)
        Me.txtCodigoI.MaxCaracteres = 16
        Me.txtCodigoI.Name = "txtCodigoI"
        Me.txtCodigoI.Oracion = False
        Me.txtCodigoI.Password = False
        Me.txtCodigoI.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoI.TabIndex = 5
        Me.txtCodigoI.Texto = ""
        Me.txtCodigoI.TipoCaja = ClassLibrary1.UserControl1.TipoDato._Texto
        Me.txtCodigoI.Valor = 0.0R
        '
        'txtCodigoF
        '
        Me.txtCodigoF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoF.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoF.ButtonVisible = True
        Me.txtCodigoF.Enabled = False
        Me.txtCodigoF.Fecha = New Date(CType(0, Long))
        Me.txtCodigoF.Hora = Nothing
        Me.txtCodigoF.Location = New System.Drawing.Point(256, 100)
        Me.txtCodigoF.MaxCaracteres = 16
        Me.txtCodigoF.Name = "txtCodigoF"
        Me.txtCodigoF.Oracion = False
        Me.txtCodigoF.Password = False
        Me.txtCodigoF.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoF.TabIndex = 7
        Me.txtCodigoF.Texto = ""
        Me.txtCodigoF.TipoCaja = ClassLibrary1.UserControl1.TipoDato._Texto
        Me.txtCodigoF.Valor = 0.0R
        '
        'frmEtiquetasZebra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.radCodigos)
        Me.Controls.Add(Me.radLineas)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFormato)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtCodigoI)
        Me.Controls.Add(Me.lblCodigoF)
        Me.Controls.Add(Me.lblCodigoI)
        Me.Controls.Add(Me.txtCodigoF)
        Me.Controls.Add(Me.lstLineas)
        Me.Controls.Add(Me.lblLineas)
        Me.Name = "frmEtiquetasZebra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Imprimir Etiquetas en Impresora Zebra"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCodigoI As ClassLibrary1.UserControl1
    Friend WithEvents lblCodigoF As System.Windows.Forms.Label
    Friend WithEvents lblCodigoI As System.Windows.Forms.Label
    Friend WithEvents txtCodigoF As ClassLibrary1.UserControl1
    Friend WithEvents lstLineas As System.Windows.Forms.ListBox
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radLineas As System.Windows.Forms.RadioButton
    Friend WithEvents radCodigos As System.Windows.Forms.RadioButton
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

End Class
