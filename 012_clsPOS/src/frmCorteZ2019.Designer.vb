<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorteZ2019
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
        Me.chkCanceladas = New System.Windows.Forms.CheckBox()
        Me.chkAgrupar = New System.Windows.Forms.CheckBox()
        Me.chkFacturas = New System.Windows.Forms.CheckBox()
        Me.chkTotalesLinea = New System.Windows.Forms.CheckBox()
        Me.chkActivos = New System.Windows.Forms.CheckBox()
        Me.txtFolioCorte = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.chkPagados = New System.Windows.Forms.CheckBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtCaja = New System.Windows.Forms.TextBox()
        Me.lblCaja = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkResumen = New System.Windows.Forms.CheckBox()
        Me.lstImprimir = New System.Windows.Forms.ListBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCanceladas
        '
        Me.chkCanceladas.AutoSize = True
        Me.chkCanceladas.Enabled = False
        Me.chkCanceladas.Location = New System.Drawing.Point(17, 90)
        Me.chkCanceladas.Name = "chkCanceladas"
        Me.chkCanceladas.Size = New System.Drawing.Size(148, 17)
        Me.chkCanceladas.TabIndex = 177
        Me.chkCanceladas.Text = "Mostrar notas canceladas"
        Me.chkCanceladas.UseVisualStyleBackColor = True
        '
        'chkAgrupar
        '
        Me.chkAgrupar.AutoSize = True
        Me.chkAgrupar.Enabled = False
        Me.chkAgrupar.Location = New System.Drawing.Point(189, 69)
        Me.chkAgrupar.Name = "chkAgrupar"
        Me.chkAgrupar.Size = New System.Drawing.Size(140, 17)
        Me.chkAgrupar.TabIndex = 176
        Me.chkAgrupar.Text = "Agrupar por tipo de nota"
        Me.chkAgrupar.UseVisualStyleBackColor = True
        '
        'chkFacturas
        '
        Me.chkFacturas.AutoSize = True
        Me.chkFacturas.Enabled = False
        Me.chkFacturas.Location = New System.Drawing.Point(189, 90)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(171, 17)
        Me.chkFacturas.TabIndex = 175
        Me.chkFacturas.Text = "Mostrar facturados/pendientes"
        Me.chkFacturas.UseVisualStyleBackColor = True
        '
        'chkTotalesLinea
        '
        Me.chkTotalesLinea.AutoSize = True
        Me.chkTotalesLinea.Enabled = False
        Me.chkTotalesLinea.Location = New System.Drawing.Point(17, 69)
        Me.chkTotalesLinea.Name = "chkTotalesLinea"
        Me.chkTotalesLinea.Size = New System.Drawing.Size(147, 17)
        Me.chkTotalesLinea.TabIndex = 158
        Me.chkTotalesLinea.Text = "Mostrar resúmen por linea"
        Me.chkTotalesLinea.UseVisualStyleBackColor = True
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(304, 25)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 168
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'txtFolioCorte
        '
        Me.txtFolioCorte.Enabled = False
        Me.txtFolioCorte.Location = New System.Drawing.Point(511, 23)
        Me.txtFolioCorte.Name = "txtFolioCorte"
        Me.txtFolioCorte.Size = New System.Drawing.Size(50, 20)
        Me.txtFolioCorte.TabIndex = 165
        Me.txtFolioCorte.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(508, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 160
        Me.Label7.Text = "Folio Corte"
        Me.Label7.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 162
        Me.Label5.Text = "Fecha de corte"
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
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(304, 45)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 167
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(197, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 55
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 673)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(391, 24)
        Me.Panel1.TabIndex = 159
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(294, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(197, 30)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(68, 23)
        Me.btnRefresh.TabIndex = 164
        Me.btnRefresh.Text = "Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(17, 33)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(94, 20)
        Me.txtFecha.TabIndex = 163
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDate
        Me.txtFecha.Valor = 0.0R
        '
        'txtCaja
        '
        Me.txtCaja.Enabled = False
        Me.txtCaja.Location = New System.Drawing.Point(130, 32)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(46, 20)
        Me.txtCaja.TabIndex = 179
        '
        'lblCaja
        '
        Me.lblCaja.AutoSize = True
        Me.lblCaja.Location = New System.Drawing.Point(130, 15)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(28, 13)
        Me.lblCaja.TabIndex = 178
        Me.lblCaja.Text = "Caja"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkResumen)
        Me.Panel2.Controls.Add(Me.txtFecha)
        Me.Panel2.Controls.Add(Me.txtCaja)
        Me.Panel2.Controls.Add(Me.btnRefresh)
        Me.Panel2.Controls.Add(Me.lblCaja)
        Me.Panel2.Controls.Add(Me.chkPagados)
        Me.Panel2.Controls.Add(Me.chkCanceladas)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.chkAgrupar)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.chkFacturas)
        Me.Panel2.Controls.Add(Me.txtFolioCorte)
        Me.Panel2.Controls.Add(Me.chkActivos)
        Me.Panel2.Controls.Add(Me.chkTotalesLinea)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(391, 119)
        Me.Panel2.TabIndex = 180
        '
        'chkResumen
        '
        Me.chkResumen.AutoSize = True
        Me.chkResumen.Location = New System.Drawing.Point(17, 113)
        Me.chkResumen.Name = "chkResumen"
        Me.chkResumen.Size = New System.Drawing.Size(161, 17)
        Me.chkResumen.TabIndex = 180
        Me.chkResumen.Text = "Mostrar resúmen de ingresos"
        Me.chkResumen.UseVisualStyleBackColor = True
        Me.chkResumen.Visible = False
        '
        'lstImprimir
        '
        Me.lstImprimir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstImprimir.Font = New System.Drawing.Font("OCR A Extended", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstImprimir.FormattingEnabled = True
        Me.lstImprimir.Location = New System.Drawing.Point(0, 119)
        Me.lstImprimir.Name = "lstImprimir"
        Me.lstImprimir.Size = New System.Drawing.Size(391, 554)
        Me.lstImprimir.TabIndex = 181
        '
        'frmCorteZ2019
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(391, 697)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstImprimir)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmCorteZ2019"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCorteZ2019"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkCanceladas As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgrupar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalesLinea As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents txtFolioCorte As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstImprimir As System.Windows.Forms.ListBox
    Friend WithEvents chkResumen As System.Windows.Forms.CheckBox
End Class
