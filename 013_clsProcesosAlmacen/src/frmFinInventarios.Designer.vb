<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFinInventarios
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GridConFolio = New System.Windows.Forms.DataGridView()
        Me.gridSinFolio = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.gridFoliosSelectivos = New System.Windows.Forms.DataGridView()
        Me.gridFoliosCodigo = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gridAux = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        CType(Me.GridConFolio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridSinFolio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.gridFoliosSelectivos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFoliosCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selectivos"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 304)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Selectivos por código"
        '
        'GridConFolio
        '
        Me.GridConFolio.AllowUserToAddRows = False
        Me.GridConFolio.AllowUserToDeleteRows = False
        Me.GridConFolio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridConFolio.Location = New System.Drawing.Point(12, 64)
        Me.GridConFolio.Name = "GridConFolio"
        Me.GridConFolio.Size = New System.Drawing.Size(672, 216)
        Me.GridConFolio.TabIndex = 4
        '
        'gridSinFolio
        '
        Me.gridSinFolio.AllowUserToAddRows = False
        Me.gridSinFolio.AllowUserToDeleteRows = False
        Me.gridSinFolio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSinFolio.Location = New System.Drawing.Point(15, 320)
        Me.gridSinFolio.Name = "gridSinFolio"
        Me.gridSinFolio.Size = New System.Drawing.Size(669, 216)
        Me.gridSinFolio.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 549)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(924, 24)
        Me.Panel1.TabIndex = 8
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(730, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 9
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(827, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 10
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'gridFoliosSelectivos
        '
        Me.gridFoliosSelectivos.AllowUserToAddRows = False
        Me.gridFoliosSelectivos.AllowUserToDeleteRows = False
        Me.gridFoliosSelectivos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFoliosSelectivos.Location = New System.Drawing.Point(704, 64)
        Me.gridFoliosSelectivos.Name = "gridFoliosSelectivos"
        Me.gridFoliosSelectivos.Size = New System.Drawing.Size(211, 216)
        Me.gridFoliosSelectivos.TabIndex = 5
        '
        'gridFoliosCodigo
        '
        Me.gridFoliosCodigo.AllowUserToAddRows = False
        Me.gridFoliosCodigo.AllowUserToDeleteRows = False
        Me.gridFoliosCodigo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFoliosCodigo.Location = New System.Drawing.Point(704, 320)
        Me.gridFoliosCodigo.Name = "gridFoliosCodigo"
        Me.gridFoliosCodigo.Size = New System.Drawing.Size(211, 216)
        Me.gridFoliosCodigo.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(777, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 206
        Me.Label3.Text = "Fecha"
        '
        'gridAux
        '
        Me.gridAux.AllowUserToAddRows = False
        Me.gridAux.AllowUserToDeleteRows = False
        Me.gridAux.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAux.Location = New System.Drawing.Point(955, 34)
        Me.gridAux.Name = "gridAux"
        Me.gridAux.Size = New System.Drawing.Size(211, 216)
        Me.gridAux.TabIndex = 208
        Me.gridAux.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(612, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 209
        Me.Label5.Text = "Usuario"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(1078, 258)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(31, 13)
        Me.lblTotal.TabIndex = 211
        Me.lblTotal.Text = "Total"
        Me.lblTotal.Visible = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(955, 321)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(462, 20)
        Me.txtObservaciones.TabIndex = 214
        Me.txtObservaciones.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(952, 305)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 213
        Me.Label4.Text = "Observaciones"
        Me.Label4.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(17, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(184, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Periodo de conteos del periodo"
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrar.Location = New System.Drawing.Point(415, 10)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(29, 24)
        Me.btnMostrar.TabIndex = 3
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
        Me.txtFechaF.Location = New System.Drawing.Point(312, 12)
        Me.txtFechaF.MaxCaracteres = 0
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(89, 20)
        Me.txtFechaF.TabIndex = 2
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaF.Valor = 0.0R
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.Azul = False
        Me.txtFechaI.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(207, 13)
        Me.txtFechaI.MaxCaracteres = 0
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(89, 20)
        Me.txtFechaI.TabIndex = 1
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaI.Valor = 0.0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = True
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(1074, 274)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = False
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(92, 20)
        Me.txtTotal.TabIndex = 212
        Me.txtTotal.TabStop = False
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTotal.Valor = 0.0R
        Me.txtTotal.Visible = False
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(661, 34)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(81, 20)
        Me.txtUsuario.TabIndex = 210
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0.0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Enabled = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(820, 34)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 207
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'frmFinInventarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 573)
        Me.Controls.Add(Me.btnMostrar)
        Me.Controls.Add(Me.txtFechaF)
        Me.Controls.Add(Me.txtFechaI)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.gridAux)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.gridFoliosCodigo)
        Me.Controls.Add(Me.gridFoliosSelectivos)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.gridSinFolio)
        Me.Controls.Add(Me.GridConFolio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmFinInventarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Finalizar selectivo por App"
        CType(Me.GridConFolio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridSinFolio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.gridFoliosSelectivos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFoliosCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GridConFolio As System.Windows.Forms.DataGridView
    Friend WithEvents gridSinFolio As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents gridFoliosSelectivos As System.Windows.Forms.DataGridView
    Friend WithEvents gridFoliosCodigo As System.Windows.Forms.DataGridView
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gridAux As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
End Class
