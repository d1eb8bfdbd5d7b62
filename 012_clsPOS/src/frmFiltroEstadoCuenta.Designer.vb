<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroEstadoCuenta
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
        Me.txtCaja = New System.Windows.Forms.TextBox
        Me.chkPagados = New System.Windows.Forms.CheckBox
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValoresNominalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.chkActivos = New System.Windows.Forms.CheckBox
        Me.cboConceptoRetiro = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblObservaciones = New System.Windows.Forms.Label
        Me.txtObservaciones = New ClassLibrary1.UserControl1
        Me.txtTotal = New ClassLibrary1.UserControl1
        Me.txtNombreUsuario = New ClassLibrary1.UserControl1
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.lblCaja = New System.Windows.Forms.Label
        Me.GridMontos = New System.Windows.Forms.DataGridView
        Me.txtMorralla = New ClassLibrary1.UserControl1
        Me.txtCuenta = New ClassLibrary1.UserControl1
        Me.txtFolio = New ClassLibrary1.UserControl1
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtUsuario = New ClassLibrary1.UserControl1
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MenuStrip1.SuspendLayout()
        CType(Me.GridMontos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCaja
        '
        Me.txtCaja.Enabled = False
        Me.txtCaja.Location = New System.Drawing.Point(59, 32)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(50, 20)
        Me.txtCaja.TabIndex = 144
        Me.txtCaja.Visible = False
        '
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(204, 37)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 146
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'OpcionesToolStripMenuItem
        '
        Me.OpcionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValoresNominalesToolStripMenuItem})
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.OpcionesToolStripMenuItem.Text = "Opciones"
        '
        'ValoresNominalesToolStripMenuItem
        '
        Me.ValoresNominalesToolStripMenuItem.Name = "ValoresNominalesToolStripMenuItem"
        Me.ValoresNominalesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ValoresNominalesToolStripMenuItem.Text = "Valores Nominales..."
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(137, 37)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 145
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'cboConceptoRetiro
        '
        Me.cboConceptoRetiro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConceptoRetiro.FormattingEnabled = True
        Me.cboConceptoRetiro.Location = New System.Drawing.Point(31, 368)
        Me.cboConceptoRetiro.Name = "cboConceptoRetiro"
        Me.cboConceptoRetiro.Size = New System.Drawing.Size(167, 21)
        Me.cboConceptoRetiro.TabIndex = 152
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 352)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 151
        Me.Label6.Text = "Concepto Retiro"
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(16, 403)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones.TabIndex = 155
        Me.lblObservaciones.Text = "Observaciones"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones.Bloqueado = False
        Me.txtObservaciones.ButtonVisible = False
        Me.txtObservaciones.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones.Hora = Nothing
        Me.txtObservaciones.Location = New System.Drawing.Point(17, 419)
        Me.txtObservaciones.MaxCaracteres = CType(16, Short)
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.Size = New System.Drawing.Size(353, 20)
        Me.txtObservaciones.TabIndex = 156
        Me.txtObservaciones.Texto = Nothing
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoLibre
        Me.txtObservaciones.Valor = 0
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(282, 374)
        Me.txtTotal.MaxCaracteres = CType(0, Short)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(88, 20)
        Me.txtTotal.TabIndex = 154
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtTotal.Valor = 0
        '
        'txtNombreUsuario
        '
        Me.txtNombreUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreUsuario.Bloqueado = False
        Me.txtNombreUsuario.ButtonVisible = False
        Me.txtNombreUsuario.Enabled = False
        Me.txtNombreUsuario.Fecha = New Date(CType(0, Long))
        Me.txtNombreUsuario.Hora = Nothing
        Me.txtNombreUsuario.Location = New System.Drawing.Point(132, 58)
        Me.txtNombreUsuario.MaxCaracteres = CType(16, Short)
        Me.txtNombreUsuario.Name = "txtNombreUsuario"
        Me.txtNombreUsuario.Oracion = False
        Me.txtNombreUsuario.Password = False
        Me.txtNombreUsuario.Size = New System.Drawing.Size(238, 20)
        Me.txtNombreUsuario.TabIndex = 148
        Me.txtNombreUsuario.Texto = Nothing
        Me.txtNombreUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoLibre
        Me.txtNombreUsuario.Valor = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpcionesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(390, 24)
        Me.MenuStrip1.TabIndex = 159
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'lblCaja
        '
        Me.lblCaja.AutoSize = True
        Me.lblCaja.Location = New System.Drawing.Point(25, 35)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(28, 13)
        Me.lblCaja.TabIndex = 143
        Me.lblCaja.Text = "Caja"
        Me.lblCaja.Visible = False
        '
        'GridMontos
        '
        Me.GridMontos.AllowUserToAddRows = False
        Me.GridMontos.AllowUserToDeleteRows = False
        Me.GridMontos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridMontos.Location = New System.Drawing.Point(58, 114)
        Me.GridMontos.Name = "GridMontos"
        Me.GridMontos.Size = New System.Drawing.Size(312, 225)
        Me.GridMontos.TabIndex = 150
        '
        'txtMorralla
        '
        Me.txtMorralla.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMorralla.BackColor = System.Drawing.Color.DarkGray
        Me.txtMorralla.Bloqueado = False
        Me.txtMorralla.ButtonVisible = True
        Me.txtMorralla.Fecha = New Date(CType(0, Long))
        Me.txtMorralla.Hora = Nothing
        Me.txtMorralla.Location = New System.Drawing.Point(282, 345)
        Me.txtMorralla.MaxCaracteres = CType(0, Short)
        Me.txtMorralla.Name = "txtMorralla"
        Me.txtMorralla.Oracion = False
        Me.txtMorralla.Password = False
        Me.txtMorralla.Size = New System.Drawing.Size(88, 20)
        Me.txtMorralla.TabIndex = 153
        Me.txtMorralla.Texto = Nothing
        Me.txtMorralla.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtMorralla.Valor = 0
        '
        'txtCuenta
        '
        Me.txtCuenta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCuenta.BackColor = System.Drawing.SystemColors.Control
        Me.txtCuenta.Bloqueado = False
        Me.txtCuenta.ButtonVisible = False
        Me.txtCuenta.Fecha = New Date(CType(0, Long))
        Me.txtCuenta.Hora = Nothing
        Me.txtCuenta.Location = New System.Drawing.Point(58, 87)
        Me.txtCuenta.MaxCaracteres = CType(16, Short)
        Me.txtCuenta.Name = "txtCuenta"
        Me.txtCuenta.Oracion = False
        Me.txtCuenta.Password = False
        Me.txtCuenta.Size = New System.Drawing.Size(312, 20)
        Me.txtCuenta.TabIndex = 149
        Me.txtCuenta.Texto = Nothing
        Me.txtCuenta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoLibre
        Me.txtCuenta.Valor = 0
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.Color.DarkGray
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(330, 13)
        Me.txtFolio.MaxCaracteres = CType(0, Short)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.Size = New System.Drawing.Size(37, 20)
        Me.txtFolio.TabIndex = 142
        Me.txtFolio.Texto = Nothing
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoLibre
        Me.txtFolio.Valor = 0
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Enabled = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(173, 13)
        Me.txtFecha.MaxCaracteres = CType(0, Short)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(102, 20)
        Me.txtFecha.TabIndex = 158
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(134, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 141
        Me.Label13.Text = "Fecha"
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.Color.DarkGray
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(58, 58)
        Me.txtUsuario.MaxCaracteres = CType(0, Short)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.Size = New System.Drawing.Size(58, 20)
        Me.txtUsuario.TabIndex = 147
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TextoLibre
        Me.txtUsuario.Valor = 0
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 457)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(390, 33)
        Me.Panel2.TabIndex = 160
        '
        'frmFiltroEstadoCuenta
        '
        Me.ClientSize = New System.Drawing.Size(390, 490)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtCaja)
        Me.Controls.Add(Me.chkPagados)
        Me.Controls.Add(Me.chkActivos)
        Me.Controls.Add(Me.cboConceptoRetiro)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblObservaciones)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.txtNombreUsuario)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lblCaja)
        Me.Controls.Add(Me.GridMontos)
        Me.Controls.Add(Me.txtMorralla)
        Me.Controls.Add(Me.txtCuenta)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtUsuario)
        Me.Name = "frmFiltroEstadoCuenta"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.GridMontos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtHasta As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDesde As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents tmrClose As System.Windows.Forms.Timer
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents OpcionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValoresNominalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents cboConceptoRetiro As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreUsuario As ClassLibrary1.UserControl1
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents GridMontos As System.Windows.Forms.DataGridView
    Friend WithEvents txtMorralla As ClassLibrary1.UserControl1
    Friend WithEvents txtCuenta As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
