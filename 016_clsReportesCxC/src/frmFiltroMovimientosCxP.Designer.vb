<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroMovimientosCxP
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
        Me.cboEmpresa = New System.Windows.Forms.ComboBox()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTitulo = New ClassLibrary1.UserControl1()
        Me.txtFormato = New ClassLibrary1.UserControl1()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtClienteIni = New ClassLibrary1.UserControl1()
        Me.txtClienteFin = New ClassLibrary1.UserControl1()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.tmrClose = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstConceptos = New System.Windows.Forms.ListBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboEmpresa
        '
        Me.cboEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmpresa.FormattingEnabled = True
        Me.cboEmpresa.Items.AddRange(New Object() {"", "ANA", "GPO", "TERE"})
        Me.cboEmpresa.Location = New System.Drawing.Point(170, 126)
        Me.cboEmpresa.Name = "cboEmpresa"
        Me.cboEmpresa.Size = New System.Drawing.Size(56, 21)
        Me.cboEmpresa.TabIndex = 152
        Me.cboEmpresa.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close

        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(251, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 14
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblEmpresa.Location = New System.Drawing.Point(122, 130)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 151
        Me.lblEmpresa.Text = "Empresa"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblEmpresa.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 302)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 146
        Me.Label8.Text = "Titulo del Reporte"
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(15, 318)
        Me.txtTitulo.MaxCaracteres = 100
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = True
        Me.txtTitulo.Password = False
        Me.txtTitulo.Size = New System.Drawing.Size(314, 20)
        Me.txtTitulo.TabIndex = 147
        Me.txtTitulo.Texto = "REPORTE DE MOVIMIENTOS"
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTitulo.Valor = 0.0R
        '
        'txtFormato
        '
        Me.txtFormato.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato.ButtonVisible = True
        Me.txtFormato.Fecha = New Date(CType(0, Long))
        Me.txtFormato.Hora = Nothing
        Me.txtFormato.Location = New System.Drawing.Point(15, 377)
        Me.txtFormato.MaxCaracteres = 16
        Me.txtFormato.Name = "txtFormato"
        Me.txtFormato.Oracion = True
        Me.txtFormato.Password = False
        Me.txtFormato.Size = New System.Drawing.Size(314, 20)
        Me.txtFormato.TabIndex = 149
        Me.txtFormato.Texto = Nothing
        Me.txtFormato.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato.Valor = 0.0R
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept

        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(154, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 13
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 361)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 13)
        Me.Label4.TabIndex = 148
        Me.Label4.Text = "Formato de Impresión"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 419)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(348, 24)
        Me.Panel1.TabIndex = 150
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(245, 67)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaF.TabIndex = 145
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaF.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 143
        Me.Label6.Text = "Periodo Aplicación"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(115, 67)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaI.TabIndex = 144
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaI.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(221, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "al"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtClienteIni
        '
        Me.txtClienteIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteIni.ButtonVisible = True
        Me.txtClienteIni.Fecha = New Date(CType(0, Long))
        Me.txtClienteIni.Hora = Nothing
        Me.txtClienteIni.Location = New System.Drawing.Point(115, 13)
        Me.txtClienteIni.MaxCaracteres = 16
        Me.txtClienteIni.Name = "txtClienteIni"
        Me.txtClienteIni.Oracion = False
        Me.txtClienteIni.Password = False
        Me.txtClienteIni.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteIni.TabIndex = 138
        Me.txtClienteIni.Texto = Nothing
        Me.txtClienteIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtClienteIni.Valor = 0.0R
        '
        'txtClienteFin
        '
        Me.txtClienteFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteFin.ButtonVisible = True
        Me.txtClienteFin.Fecha = New Date(CType(0, Long))
        Me.txtClienteFin.Hora = Nothing
        Me.txtClienteFin.Location = New System.Drawing.Point(245, 13)
        Me.txtClienteFin.MaxCaracteres = 16
        Me.txtClienteFin.Name = "txtClienteFin"
        Me.txtClienteFin.Oracion = False
        Me.txtClienteFin.Password = False
        Me.txtClienteFin.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteFin.TabIndex = 140
        Me.txtClienteFin.Texto = Nothing
        Me.txtClienteFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtClienteFin.Valor = 0.0R
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(42, 13)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(67, 13)
        Me.lblCliente.TabIndex = 137
        Me.lblCliente.Text = "Clientes"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tmrClose
        '
        Me.tmrClose.Interval = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 153
        Me.Label1.Text = "Solo mostrar los Conceptos"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstConceptos
        '
        Me.lstConceptos.FormattingEnabled = True
        Me.lstConceptos.Location = New System.Drawing.Point(12, 185)
        Me.lstConceptos.Name = "lstConceptos"
        Me.lstConceptos.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstConceptos.Size = New System.Drawing.Size(312, 95)
        Me.lstConceptos.TabIndex = 154
        '
        'frmFiltroMovimientosCxP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 443)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstConceptos)
        Me.Controls.Add(Me.cboEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.txtFormato)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtFechaF)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFechaI)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtClienteIni)
        Me.Controls.Add(Me.txtClienteFin)
        Me.Controls.Add(Me.lblCliente)
        Me.KeyPreview = True
        Me.Name = "frmFiltroMovimientosCxP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de movimientos"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtClienteIni As ClassLibrary1.UserControl1
    Friend WithEvents txtClienteFin As ClassLibrary1.UserControl1
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents tmrClose As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstConceptos As System.Windows.Forms.ListBox
End Class
