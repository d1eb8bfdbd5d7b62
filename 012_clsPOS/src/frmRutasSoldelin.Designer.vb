<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRutasSoldelin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRutasSoldelin))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.gridTotal = New System.Windows.Forms.DataGridView()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnMas = New System.Windows.Forms.Button()
        Me.btnMenos = New System.Windows.Forms.Button()
        Me.lblTxt1 = New System.Windows.Forms.Label()
        Me.cboRuta = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.txtHora = New ClassLibrary1.UserControl1()
        Me.txtVehiculo = New ClassLibrary1.UserControl1()
        Me.txtChofer = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtGranTotal = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSupervisor = New ClassLibrary1.UserControl1()
        Me.chkNocturno = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 571)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1233, 24)
        Me.Panel1.TabIndex = 143
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(873, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(90, 24)
        Me.btnImprimir.TabIndex = 17
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(963, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(90, 24)
        Me.btnNuevo.TabIndex = 16
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(1053, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(90, 24)
        Me.btnAceptar.TabIndex = 15
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1143, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 24)
        Me.btnCerrar.TabIndex = 18
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(8, 55)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(624, 479)
        Me.Grid.TabIndex = 3
        Me.Grid.TabStop = False
        '
        'gridTotal
        '
        Me.gridTotal.AllowUserToAddRows = False
        Me.gridTotal.AllowUserToDeleteRows = False
        Me.gridTotal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTotal.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridTotal.Location = New System.Drawing.Point(678, 55)
        Me.gridTotal.Name = "gridTotal"
        Me.gridTotal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridTotal.Size = New System.Drawing.Size(543, 308)
        Me.gridTotal.TabIndex = 6
        Me.gridTotal.TabStop = False
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Location = New System.Drawing.Point(1086, 373)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(31, 13)
        Me.lblSaldo.TabIndex = 7
        Me.lblSaldo.Text = "Total"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(449, 549)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 296
        Me.Label1.Text = "Total Selección"
        '
        'btnMas
        '
        Me.btnMas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMas.ForeColor = System.Drawing.Color.Blue
        Me.btnMas.Location = New System.Drawing.Point(639, 55)
        Me.btnMas.Name = "btnMas"
        Me.btnMas.Size = New System.Drawing.Size(29, 25)
        Me.btnMas.TabIndex = 4
        Me.btnMas.TabStop = False
        Me.btnMas.Text = ">"
        Me.btnMas.UseVisualStyleBackColor = True
        '
        'btnMenos
        '
        Me.btnMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenos.ForeColor = System.Drawing.Color.Red
        Me.btnMenos.Location = New System.Drawing.Point(638, 86)
        Me.btnMenos.Name = "btnMenos"
        Me.btnMenos.Size = New System.Drawing.Size(29, 25)
        Me.btnMenos.TabIndex = 5
        Me.btnMenos.TabStop = False
        Me.btnMenos.Text = "<"
        Me.btnMenos.UseVisualStyleBackColor = True
        '
        'lblTxt1
        '
        Me.lblTxt1.AutoSize = True
        Me.lblTxt1.Location = New System.Drawing.Point(675, 400)
        Me.lblTxt1.Name = "lblTxt1"
        Me.lblTxt1.Size = New System.Drawing.Size(38, 13)
        Me.lblTxt1.TabIndex = 9
        Me.lblTxt1.Text = "Chofer"
        Me.lblTxt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboRuta
        '
        Me.cboRuta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRuta.FormattingEnabled = True
        Me.cboRuta.Location = New System.Drawing.Point(48, 24)
        Me.cboRuta.Name = "cboRuta"
        Me.cboRuta.Size = New System.Drawing.Size(196, 21)
        Me.cboRuta.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ruta"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(675, 452)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Vehiculo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1108, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 308
        Me.Label4.Text = "Hora"
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(250, 22)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 2
        Me.btnMostrar.TabStop = False
        Me.btnMostrar.UseVisualStyleBackColor = True
        Me.btnMostrar.Visible = False
        '
        'txtHora
        '
        Me.txtHora.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHora.Azul = False
        Me.txtHora.BackColor = System.Drawing.Color.DarkGray
        Me.txtHora.Bloqueado = False
        Me.txtHora.ButtonVisible = False
        Me.txtHora.Enabled = False
        Me.txtHora.Fecha = New Date(CType(0, Long))
        Me.txtHora.Hora = "00:00"
        Me.txtHora.Location = New System.Drawing.Point(1142, 21)
        Me.txtHora.MaxCaracteres = 0
        Me.txtHora.Name = "txtHora"
        Me.txtHora.Oracion = False
        Me.txtHora.Password = False
        Me.txtHora.PoderEscribir = True
        Me.txtHora.Rojo = False
        Me.txtHora.Size = New System.Drawing.Size(79, 20)
        Me.txtHora.TabIndex = 307
        Me.txtHora.Texto = ""
        Me.txtHora.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Hora_
        Me.txtHora.Valor = 0.0R
        '
        'txtVehiculo
        '
        Me.txtVehiculo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVehiculo.Azul = False
        Me.txtVehiculo.BackColor = System.Drawing.Color.DarkGray
        Me.txtVehiculo.Bloqueado = False
        Me.txtVehiculo.ButtonVisible = False
        Me.txtVehiculo.Fecha = New Date(CType(0, Long))
        Me.txtVehiculo.Hora = Nothing
        Me.txtVehiculo.Location = New System.Drawing.Point(678, 468)
        Me.txtVehiculo.MaxCaracteres = 0
        Me.txtVehiculo.Name = "txtVehiculo"
        Me.txtVehiculo.Oracion = False
        Me.txtVehiculo.Password = False
        Me.txtVehiculo.PoderEscribir = True
        Me.txtVehiculo.Rojo = False
        Me.txtVehiculo.Size = New System.Drawing.Size(141, 20)
        Me.txtVehiculo.TabIndex = 12
        Me.txtVehiculo.Texto = ""
        Me.txtVehiculo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtVehiculo.Valor = 0.0R
        '
        'txtChofer
        '
        Me.txtChofer.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtChofer.Azul = False
        Me.txtChofer.BackColor = System.Drawing.Color.DarkGray
        Me.txtChofer.Bloqueado = False
        Me.txtChofer.ButtonVisible = False
        Me.txtChofer.Fecha = New Date(CType(0, Long))
        Me.txtChofer.Hora = Nothing
        Me.txtChofer.Location = New System.Drawing.Point(678, 416)
        Me.txtChofer.MaxCaracteres = 0
        Me.txtChofer.Name = "txtChofer"
        Me.txtChofer.Oracion = False
        Me.txtChofer.Password = False
        Me.txtChofer.PoderEscribir = True
        Me.txtChofer.Rojo = False
        Me.txtChofer.Size = New System.Drawing.Size(317, 20)
        Me.txtChofer.TabIndex = 10
        Me.txtChofer.Texto = ""
        Me.txtChofer.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtChofer.Valor = 0.0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(534, 545)
        Me.txtTotal.MaxCaracteres = 0
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(98, 20)
        Me.txtTotal.TabIndex = 295
        Me.txtTotal.Texto = ""
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Perrcent
        Me.txtTotal.Valor = 0.0R
        '
        'txtGranTotal
        '
        Me.txtGranTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtGranTotal.Azul = False
        Me.txtGranTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtGranTotal.Bloqueado = False
        Me.txtGranTotal.ButtonVisible = False
        Me.txtGranTotal.Enabled = False
        Me.txtGranTotal.Fecha = New Date(CType(0, Long))
        Me.txtGranTotal.Hora = Nothing
        Me.txtGranTotal.Location = New System.Drawing.Point(1123, 369)
        Me.txtGranTotal.MaxCaracteres = 0
        Me.txtGranTotal.Name = "txtGranTotal"
        Me.txtGranTotal.Oracion = False
        Me.txtGranTotal.Password = False
        Me.txtGranTotal.PoderEscribir = True
        Me.txtGranTotal.Rojo = False
        Me.txtGranTotal.Size = New System.Drawing.Size(98, 20)
        Me.txtGranTotal.TabIndex = 8
        Me.txtGranTotal.Texto = ""
        Me.txtGranTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Perrcent
        Me.txtGranTotal.Valor = 0.0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(1006, 21)
        Me.txtFecha.MaxCaracteres = 0
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(84, 20)
        Me.txtFecha.TabIndex = 311
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Calendario
        Me.txtFecha.Valor = 0.0R
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(965, 24)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha.TabIndex = 310
        Me.lblFecha.Text = "Fecha"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(675, 507)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Supervisor"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSupervisor
        '
        Me.txtSupervisor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSupervisor.Azul = False
        Me.txtSupervisor.BackColor = System.Drawing.Color.DarkGray
        Me.txtSupervisor.Bloqueado = False
        Me.txtSupervisor.ButtonVisible = False
        Me.txtSupervisor.Fecha = New Date(CType(0, Long))
        Me.txtSupervisor.Hora = Nothing
        Me.txtSupervisor.Location = New System.Drawing.Point(678, 523)
        Me.txtSupervisor.MaxCaracteres = 0
        Me.txtSupervisor.Name = "txtSupervisor"
        Me.txtSupervisor.Oracion = False
        Me.txtSupervisor.Password = False
        Me.txtSupervisor.PoderEscribir = True
        Me.txtSupervisor.Rojo = False
        Me.txtSupervisor.Size = New System.Drawing.Size(141, 20)
        Me.txtSupervisor.TabIndex = 14
        Me.txtSupervisor.Texto = ""
        Me.txtSupervisor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtSupervisor.Valor = 0.0R
        '
        'chkNocturno
        '
        Me.chkNocturno.AutoSize = True
        Me.chkNocturno.Location = New System.Drawing.Point(324, 24)
        Me.chkNocturno.Name = "chkNocturno"
        Me.chkNocturno.Size = New System.Drawing.Size(99, 17)
        Me.chkNocturno.TabIndex = 312
        Me.chkNocturno.Text = "Turno nocturno"
        Me.chkNocturno.UseVisualStyleBackColor = True
        Me.chkNocturno.Visible = False
        '
        'frmRutasSoldelin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1233, 595)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkNocturno)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSupervisor)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.btnMostrar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtHora)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtVehiculo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboRuta)
        Me.Controls.Add(Me.lblTxt1)
        Me.Controls.Add(Me.txtChofer)
        Me.Controls.Add(Me.btnMenos)
        Me.Controls.Add(Me.btnMas)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblSaldo)
        Me.Controls.Add(Me.txtGranTotal)
        Me.Controls.Add(Me.gridTotal)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmRutasSoldelin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asignación de rutas SOLDELIN"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents gridTotal As System.Windows.Forms.DataGridView
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents txtGranTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnMas As System.Windows.Forms.Button
    Friend WithEvents btnMenos As System.Windows.Forms.Button
    Friend WithEvents lblTxt1 As System.Windows.Forms.Label
    Friend WithEvents txtChofer As ClassLibrary1.UserControl1
    Friend WithEvents cboRuta As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtVehiculo As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtHora As ClassLibrary1.UserControl1
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSupervisor As ClassLibrary1.UserControl1
    Friend WithEvents chkNocturno As System.Windows.Forms.CheckBox
End Class
