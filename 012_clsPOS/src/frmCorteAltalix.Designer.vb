<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorteAltalix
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
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.lblTodas = New System.Windows.Forms.Label
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lstImprimir = New System.Windows.Forms.ListBox
        Me.chkTotalesLinea = New System.Windows.Forms.CheckBox
        Me.lblUsuario = New System.Windows.Forms.Label
        Me.chkActivos = New System.Windows.Forms.CheckBox
        Me.txtFolioCorte = New System.Windows.Forms.TextBox
        Me.txtCaja = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCaja = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkPagados = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAyuda = New System.Windows.Forms.Button
        Me.btnRetFinal = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.txtUsuario = New ClassLibrary1.UserControl1
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(245, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 55
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblTodas
        '
        Me.lblTodas.AutoSize = True
        Me.lblTodas.BackColor = System.Drawing.Color.Blue
        Me.lblTodas.ForeColor = System.Drawing.Color.Yellow
        Me.lblTodas.Location = New System.Drawing.Point(93, 6)
        Me.lblTodas.Name = "lblTodas"
        Me.lblTodas.Size = New System.Drawing.Size(114, 13)
        Me.lblTodas.TabIndex = 86
        Me.lblTodas.Text = "Corte a todas las cajas"
        Me.lblTodas.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(342, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lstImprimir
        '
        Me.lstImprimir.Font = New System.Drawing.Font("OCR A Extended", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstImprimir.FormattingEnabled = True
        Me.lstImprimir.Location = New System.Drawing.Point(27, 63)
        Me.lstImprimir.Name = "lstImprimir"
        Me.lstImprimir.Size = New System.Drawing.Size(320, 550)
        Me.lstImprimir.TabIndex = 136
        '
        'chkTotalesLinea
        '
        Me.chkTotalesLinea.AutoSize = True
        Me.chkTotalesLinea.Location = New System.Drawing.Point(27, 621)
        Me.chkTotalesLinea.Name = "chkTotalesLinea"
        Me.chkTotalesLinea.Size = New System.Drawing.Size(138, 17)
        Me.chkTotalesLinea.TabIndex = 95
        Me.chkTotalesLinea.Text = "Mostrar totales por linea"
        Me.chkTotalesLinea.UseVisualStyleBackColor = True
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(138, 20)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 132
        Me.lblUsuario.Text = "Usuario"
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(354, 63)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 131
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'txtFolioCorte
        '
        Me.txtFolioCorte.Enabled = False
        Me.txtFolioCorte.Location = New System.Drawing.Point(521, 27)
        Me.txtFolioCorte.Name = "txtFolioCorte"
        Me.txtFolioCorte.Size = New System.Drawing.Size(50, 20)
        Me.txtFolioCorte.TabIndex = 128
        Me.txtFolioCorte.Visible = False
        '
        'txtCaja
        '
        Me.txtCaja.Enabled = False
        Me.txtCaja.Location = New System.Drawing.Point(237, 37)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(50, 20)
        Me.txtCaja.TabIndex = 129
        Me.txtCaja.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(518, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 123
        Me.Label7.Text = "Folio Corte"
        Me.Label7.Visible = False
        '
        'lblCaja
        '
        Me.lblCaja.AutoSize = True
        Me.lblCaja.Location = New System.Drawing.Point(234, 20)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(53, 13)
        Me.lblCaja.TabIndex = 124
        Me.lblCaja.Text = "Caja Num"
        Me.lblCaja.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Fecha de Corte"
        '
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(354, 83)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 130
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.lblTodas)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 651)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(439, 24)
        Me.Panel1.TabIndex = 122
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 74
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnRetFinal
        '
        Me.btnRetFinal.Image = My.Resources.Resources._1369507967_info_rhombus1
        Me.btnRetFinal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetFinal.Location = New System.Drawing.Point(601, 5)
        Me.btnRetFinal.Name = "btnRetFinal"
        Me.btnRetFinal.Size = New System.Drawing.Size(80, 23)
        Me.btnRetFinal.TabIndex = 135
        Me.btnRetFinal.Text = "Ret Final"
        Me.btnRetFinal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRetFinal.UseVisualStyleBackColor = True
        Me.btnRetFinal.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(342, 23)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 23)
        Me.btnRefresh.TabIndex = 127
        Me.btnRefresh.Text = "Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(141, 37)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.Size = New System.Drawing.Size(68, 20)
        Me.txtUsuario.TabIndex = 133
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STRING
        Me.txtUsuario.Valor = 0
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(27, 37)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(94, 20)
        Me.txtFecha.TabIndex = 126
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FECHA
        Me.txtFecha.Valor = 0
        '
        'frmCorteAltalix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 675)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstImprimir)
        Me.Controls.Add(Me.chkTotalesLinea)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.chkActivos)
        Me.Controls.Add(Me.txtFolioCorte)
        Me.Controls.Add(Me.txtCaja)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblCaja)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkPagados)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnRetFinal)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.txtFecha)
        Me.Name = "frmCorteAltalix"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Corte"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents lblTodas As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lstImprimir As System.Windows.Forms.ListBox
    Friend WithEvents chkTotalesLinea As System.Windows.Forms.CheckBox
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents txtFolioCorte As System.Windows.Forms.TextBox
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnRetFinal As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
End Class
