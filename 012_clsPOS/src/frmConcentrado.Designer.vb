<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConcentrado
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
        Me.chkPagados = New System.Windows.Forms.CheckBox()
        Me.chkActivos = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(162, 335)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 88
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(95, 335)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 87
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 337)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "Considerar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(442, 340)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Total"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(15, 44)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(551, 280)
        Me.Grid.TabIndex = 85
        Me.Grid.TabStop = False
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.DialogResult = System.Windows.Forms.DialogResult.Cancel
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
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh1
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(485, 12)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 23)
        Me.btnRefresh.TabIndex = 84
        Me.btnRefresh.Text = "Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(492, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 79
        Me.Label5.Text = "Periodo"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 370)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(589, 24)
        Me.Panel1.TabIndex = 93
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(395, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 14
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(0)
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(479, 337)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(87, 20)
        Me.txtTotal.TabIndex = 92
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoConPunto
        Me.txtTotal.Valor = 0
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.Azul = False
        Me.txtFechaFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFin.Bloqueado = False
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(0)
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(173, 12)
        Me.txtFechaFin.MaxCaracteres = 16
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.PoderEscribir = True
        Me.txtFechaFin.Rojo = False
        Me.txtFechaFin.Size = New System.Drawing.Size(94, 20)
        Me.txtFechaFin.TabIndex = 81
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoFecha
        Me.txtFechaFin.Valor = 0
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.Azul = False
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.Bloqueado = False
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(0)
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(62, 12)
        Me.txtFechaIni.MaxCaracteres = 16
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.PoderEscribir = True
        Me.txtFechaIni.Rojo = False
        Me.txtFechaIni.Size = New System.Drawing.Size(94, 20)
        Me.txtFechaIni.TabIndex = 80
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoFecha
        Me.txtFechaIni.Valor = 0
        '
        'frmConcentrado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 394)
        Me.Controls.Add(Me.chkPagados)
        Me.Controls.Add(Me.chkActivos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.txtFechaFin)
        Me.Controls.Add(Me.txtFechaIni)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmConcentrado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Concentrado de ventas"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
End Class
