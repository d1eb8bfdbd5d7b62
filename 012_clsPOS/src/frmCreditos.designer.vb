<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreditos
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreditos))
        Me.gridCredito = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnMataSaldos = New System.Windows.Forms.Button
        Me.btnRecalculo = New System.Windows.Forms.Button
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.txtNombreCliente = New ClassLibrary1.UserControl1
        Me.lblCliente = New System.Windows.Forms.Label
        Me.chkSaldo = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gridA = New System.Windows.Forms.DataGridView
        Me.btnMostrar = New System.Windows.Forms.Button
        Me.txtFechaF = New ClassLibrary1.UserControl1
        Me.txtFechaI = New ClassLibrary1.UserControl1
        Me.Label7 = New System.Windows.Forms.Label
        Me.tmrEnfoca = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSaldo = New System.Windows.Forms.Label
        CType(Me.gridCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.gridA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridCredito
        '
        Me.gridCredito.AllowUserToAddRows = False
        Me.gridCredito.AllowUserToDeleteRows = False
        Me.gridCredito.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCredito.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCredito.Location = New System.Drawing.Point(6, 41)
        Me.gridCredito.Name = "gridCredito"
        Me.gridCredito.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCredito.Size = New System.Drawing.Size(613, 432)
        Me.gridCredito.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnMataSaldos)
        Me.Panel1.Controls.Add(Me.btnRecalculo)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 568)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(643, 24)
        Me.Panel1.TabIndex = 119
        '
        'btnMataSaldos
        '
        Me.btnMataSaldos.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMataSaldos.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMataSaldos.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnMataSaldos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMataSaldos.Location = New System.Drawing.Point(90, 0)
        Me.btnMataSaldos.Name = "btnMataSaldos"
        Me.btnMataSaldos.Size = New System.Drawing.Size(90, 24)
        Me.btnMataSaldos.TabIndex = 6
        Me.btnMataSaldos.Text = "Mata &saldos"
        Me.btnMataSaldos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMataSaldos.UseVisualStyleBackColor = True
        '
        'btnRecalculo
        '
        Me.btnRecalculo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRecalculo.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnRecalculo.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnRecalculo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRecalculo.Location = New System.Drawing.Point(0, 0)
        Me.btnRecalculo.Name = "btnRecalculo"
        Me.btnRecalculo.Size = New System.Drawing.Size(90, 24)
        Me.btnRecalculo.TabIndex = 5
        Me.btnRecalculo.Text = "&Recal saldos"
        Me.btnRecalculo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRecalculo.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(449, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 3
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(546, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.Azul = False
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.Bloqueado = False
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(56, 15)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(216, 20)
        Me.txtNombreCliente.TabIndex = 2
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtNombreCliente.Valor = 0
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(11, 17)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 1
        Me.lblCliente.Text = "Cliente"
        '
        'chkSaldo
        '
        Me.chkSaldo.AutoSize = True
        Me.chkSaldo.Location = New System.Drawing.Point(278, 18)
        Me.chkSaldo.Name = "chkSaldo"
        Me.chkSaldo.Size = New System.Drawing.Size(135, 17)
        Me.chkSaldo.TabIndex = 3
        Me.chkSaldo.Text = "Solo clientes con saldo"
        Me.chkSaldo.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 20)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(633, 505)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnRefresh)
        Me.TabPage1.Controls.Add(Me.gridCredito)
        Me.TabPage1.Controls.Add(Me.chkSaldo)
        Me.TabPage1.Controls.Add(Me.txtNombreCliente)
        Me.TabPage1.Controls.Add(Me.lblCliente)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(625, 479)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Estado de cuenta"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(591, 12)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(28, 23)
        Me.btnRefresh.TabIndex = 12
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.gridA)
        Me.TabPage2.Controls.Add(Me.btnMostrar)
        Me.TabPage2.Controls.Add(Me.txtFechaF)
        Me.TabPage2.Controls.Add(Me.txtFechaI)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(625, 479)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Consulta de pagos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'gridA
        '
        Me.gridA.AllowUserToAddRows = False
        Me.gridA.AllowUserToDeleteRows = False
        Me.gridA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridA.Location = New System.Drawing.Point(6, 52)
        Me.gridA.Name = "gridA"
        Me.gridA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridA.Size = New System.Drawing.Size(613, 407)
        Me.gridA.TabIndex = 10
        Me.gridA.TabStop = False
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(254, 16)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 9
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.Azul = False
        Me.txtFechaF.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaF.Bloqueado = False
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(151, 17)
        Me.txtFechaF.MaxCaracteres = 0
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaF.TabIndex = 8
        Me.txtFechaF.Texto = ""
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaHora
        Me.txtFechaF.Valor = 0
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.Azul = False
        Me.txtFechaI.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(2001, 1, 1, 0, 0, 0, 0)
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(59, 17)
        Me.txtFechaI.MaxCaracteres = 0
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaI.TabIndex = 7
        Me.txtFechaI.Texto = "1/Ene/1"
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaHora
        Me.txtFechaI.Valor = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Periodo"
        '
        'tmrEnfoca
        '
        Me.tmrEnfoca.Enabled = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(446, 538)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Suma de saldo"
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.Location = New System.Drawing.Point(543, 538)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(90, 13)
        Me.lblSaldo.TabIndex = 121
        Me.lblSaldo.Text = "Suma de saldo"
        '
        'frmCreditos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(643, 592)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSaldo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCreditos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de créditos a clientes (tickets a crédito)."
        CType(Me.gridCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.gridA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gridCredito As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents chkSaldo As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents gridA As System.Windows.Forms.DataGridView
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tmrEnfoca As System.Windows.Forms.Timer
    Friend WithEvents btnRecalculo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnMataSaldos As System.Windows.Forms.Button
End Class
