<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRutasAbiertas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRutasAbiertas))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCaja = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.lblDel = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.btnAnterior = New System.Windows.Forms.Button()
        Me.btnSiguiente = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.panelP = New System.Windows.Forms.Panel()
        Me.btnMuestra = New btnPedidos.UserControl1()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panelP.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnSig)
        Me.Panel1.Controls.Add(Me.btnAnt)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 619)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1051, 24)
        Me.Panel1.TabIndex = 186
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
        Me.btnCerrar.Location = New System.Drawing.Point(954, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 58
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.txtCaja)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.cboStatus)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtNombreCliente)
        Me.Panel2.Controls.Add(Me.txtCliente)
        Me.Panel2.Controls.Add(Me.lblCliente)
        Me.Panel2.Controls.Add(Me.btnMostrar)
        Me.Panel2.Controls.Add(Me.lblDel)
        Me.Panel2.Controls.Add(Me.txtFecha)
        Me.Panel2.Controls.Add(Me.btnAnterior)
        Me.Panel2.Controls.Add(Me.btnSiguiente)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1051, 25)
        Me.Panel2.TabIndex = 187
        '
        'txtCaja
        '
        Me.txtCaja.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCaja.Azul = False
        Me.txtCaja.BackColor = System.Drawing.Color.DarkGray
        Me.txtCaja.Bloqueado = False
        Me.txtCaja.ButtonVisible = False
        Me.txtCaja.Enabled = False
        Me.txtCaja.Fecha = New Date(CType(0, Long))
        Me.txtCaja.Hora = Nothing
        Me.txtCaja.Location = New System.Drawing.Point(821, 3)
        Me.txtCaja.MaxCaracteres = 0
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Oracion = False
        Me.txtCaja.Password = False
        Me.txtCaja.PoderEscribir = True
        Me.txtCaja.Rojo = False
        Me.txtCaja.Size = New System.Drawing.Size(38, 20)
        Me.txtCaja.TabIndex = 10
        Me.txtCaja.Texto = ""
        Me.txtCaja.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCaja.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(791, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Caja"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Items.AddRange(New Object() {"TODOS", "PENDIENTES DE LIBERAR", "LIBERADOS"})
        Me.cboStatus.Location = New System.Drawing.Point(269, 2)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(140, 21)
        Me.cboStatus.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(228, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Status"
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.Azul = False
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.Bloqueado = False
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(544, 3)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(238, 20)
        Me.txtNombreCliente.TabIndex = 6
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNombreCliente.Valor = 0.0R
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.Azul = False
        Me.txtCliente.BackColor = System.Drawing.Color.DarkGray
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(465, 3)
        Me.txtCliente.MaxCaracteres = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(74, 20)
        Me.txtCliente.TabIndex = 5
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCliente.Valor = 0.0R
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(423, 6)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 4
        Me.lblCliente.Text = "Cliente"
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(901, 1)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 24)
        Me.btnMostrar.TabIndex = 7
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'lblDel
        '
        Me.lblDel.AutoSize = True
        Me.lblDel.Enabled = False
        Me.lblDel.Location = New System.Drawing.Point(93, 5)
        Me.lblDel.Name = "lblDel"
        Me.lblDel.Size = New System.Drawing.Size(23, 13)
        Me.lblDel.TabIndex = 0
        Me.lblDel.Text = "Del"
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
        Me.txtFecha.Location = New System.Drawing.Point(119, 3)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(96, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'btnAnterior
        '
        Me.btnAnterior.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnterior.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnterior.Image = My.Resources.Resources.back
        Me.btnAnterior.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnterior.Location = New System.Drawing.Point(0, 0)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Size = New System.Drawing.Size(79, 25)
        Me.btnAnterior.TabIndex = 0
        Me.btnAnterior.TabStop = False
        Me.btnAnterior.Text = "Anterior"
        Me.btnAnterior.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnterior.UseVisualStyleBackColor = True
        '
        'btnSiguiente
        '
        Me.btnSiguiente.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSiguiente.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSiguiente.Image = My.Resources.Resources.forward__1_
        Me.btnSiguiente.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSiguiente.Location = New System.Drawing.Point(972, 0)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Size = New System.Drawing.Size(79, 25)
        Me.btnSiguiente.TabIndex = 8
        Me.btnSiguiente.TabStop = False
        Me.btnSiguiente.Text = "Siguiente"
        Me.btnSiguiente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSiguiente.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1051, 39)
        Me.Panel3.TabIndex = 188
        Me.Panel3.Visible = False
        '
        'panelP
        '
        Me.panelP.Controls.Add(Me.btnMuestra)
        Me.panelP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelP.Location = New System.Drawing.Point(0, 64)
        Me.panelP.Name = "panelP"
        Me.panelP.Size = New System.Drawing.Size(1051, 555)
        Me.panelP.TabIndex = 189
        '
        'btnMuestra
        '
        Me.btnMuestra.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMuestra.Cliente = Nothing
        Me.btnMuestra.Fecha = New Date(CType(0, Long))
        Me.btnMuestra.Folio = 0
        Me.btnMuestra.ID = 0
        Me.btnMuestra.Indice = 0
        Me.btnMuestra.Location = New System.Drawing.Point(400, 105)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.NombreCliente = Nothing
        Me.btnMuestra.Observaciones = Nothing
        Me.btnMuestra.Saldo = 0.0R
        Me.btnMuestra.Size = New System.Drawing.Size(121, 82)
        Me.btnMuestra.Status = Nothing
        Me.btnMuestra.TabIndex = 0
        Me.btnMuestra.Total = 0.0R
        Me.btnMuestra.Visible = False
        '
        'frmRutasAbiertas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1051, 643)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelP)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmRutasAbiertas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detalle de pedidos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panelP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAnterior As System.Windows.Forms.Button
    Friend WithEvents btnSiguiente As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblDel As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents panelP As System.Windows.Forms.Panel
    Friend WithEvents btnMuestra As btnPedidos.UserControl1
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents txtCaja As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
