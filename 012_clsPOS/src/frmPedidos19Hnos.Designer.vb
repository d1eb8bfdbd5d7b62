<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPedidos19Hnos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPedidos19Hnos))
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.panelP = New System.Windows.Forms.Panel()
        Me.btnMuestra = New btnPedidos19.UserControl1()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboCliente = New System.Windows.Forms.ComboBox()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.lblDel = New System.Windows.Forms.Label()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Panel1.SuspendLayout()
        Me.panelP.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Items.AddRange(New Object() {"TODOS", "PENDIENTES DE PAGO", "PAGADOS"})
        Me.cboStatus.Location = New System.Drawing.Point(740, 2)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(108, 21)
        Me.cboStatus.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(699, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Status"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnSig)
        Me.Panel1.Controls.Add(Me.btnAnt)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 595)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(967, 24)
        Me.Panel1.TabIndex = 190
        '
        'btnSig
        '
        Me.btnSig.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSig.Enabled = False
        Me.btnSig.Image = My.Resources.Resources.forward__1_
        Me.btnSig.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSig.Location = New System.Drawing.Point(79, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(79, 24)
        Me.btnSig.TabIndex = 10
        Me.btnSig.TabStop = False
        Me.btnSig.Text = "Siguiente"
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSig.UseVisualStyleBackColor = True
        '
        'btnAnt
        '
        Me.btnAnt.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnt.Enabled = False
        Me.btnAnt.Image = My.Resources.Resources.back
        Me.btnAnt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnt.Location = New System.Drawing.Point(0, 0)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(79, 24)
        Me.btnAnt.TabIndex = 9
        Me.btnAnt.TabStop = False
        Me.btnAnt.Text = "Anterior"
        Me.btnAnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnt.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(870, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 58
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'panelP
        '
        Me.panelP.Controls.Add(Me.btnMuestra)
        Me.panelP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelP.Location = New System.Drawing.Point(0, 41)
        Me.panelP.Name = "panelP"
        Me.panelP.Size = New System.Drawing.Size(967, 578)
        Me.panelP.TabIndex = 193
        '
        'btnMuestra
        '
        Me.btnMuestra.Cliente = Nothing
        Me.btnMuestra.Fecha = New Date(CType(0, Long))
        Me.btnMuestra.Folio = CType(0, Long)
        Me.btnMuestra.FormaPago = Nothing
        Me.btnMuestra.ID = CType(0, Long)
        Me.btnMuestra.Indice = CType(0, Long)
        Me.btnMuestra.Location = New System.Drawing.Point(6, 6)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.NombreCliente = Nothing
        Me.btnMuestra.Observaciones = Nothing
        Me.btnMuestra.Saldo = 0R
        Me.btnMuestra.Size = New System.Drawing.Size(158, 121)
        Me.btnMuestra.Status = Nothing
        Me.btnMuestra.TabIndex = 0
        Me.btnMuestra.Total = 0R
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(967, 16)
        Me.Panel3.TabIndex = 192
        Me.Panel3.Visible = False
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(407, 6)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 4
        Me.lblCliente.Text = "Cliente"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.cboCliente)
        Me.Panel2.Controls.Add(Me.txtFechaF)
        Me.Panel2.Controls.Add(Me.cboStatus)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lblCliente)
        Me.Panel2.Controls.Add(Me.btnMostrar)
        Me.Panel2.Controls.Add(Me.lblDel)
        Me.Panel2.Controls.Add(Me.txtFechaI)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(967, 25)
        Me.Panel2.TabIndex = 191
        '
        'cboCliente
        '
        Me.cboCliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCliente.FormattingEnabled = True
        Me.cboCliente.Location = New System.Drawing.Point(449, 2)
        Me.cboCliente.Name = "cboCliente"
        Me.cboCliente.Size = New System.Drawing.Size(179, 21)
        Me.cboCliente.TabIndex = 10
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaF.Bloqueado = False
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(221, 2)
        Me.txtFechaF.MaxCaracteres = CType(16, Short)
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaF.TabIndex = 9
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaLarga
        Me.txtFechaF.Valor = 0R
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(854, 1)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 7
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'lblDel
        '
        Me.lblDel.AutoSize = True
        Me.lblDel.Enabled = False
        Me.lblDel.Location = New System.Drawing.Point(93, 6)
        Me.lblDel.Name = "lblDel"
        Me.lblDel.Size = New System.Drawing.Size(23, 13)
        Me.lblDel.TabIndex = 0
        Me.lblDel.Text = "Del"
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(119, 2)
        Me.txtFechaI.MaxCaracteres = CType(16, Short)
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaI.TabIndex = 1
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaLarga
        Me.txtFechaI.Valor = 0R
        '
        'frmPedidos19Hnos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 619)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panelP)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmPedidos19Hnos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.panelP.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents panelP As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents lblDel As System.Windows.Forms.Label
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents cboCliente As System.Windows.Forms.ComboBox
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents btnMuestra As btnPedidos19.UserControl1
End Class
