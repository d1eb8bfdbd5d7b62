<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltro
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
        Me.txtFormato = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lstDoctos = New System.Windows.Forms.ListBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFolioFin = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFolioIni = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTitulo = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHasta = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesde = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProveedorFin = New ClassLibrary1.UserControl1()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtProveedorIni = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFormato
        '
        Me.txtFormato.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato.ButtonVisible = True
        Me.txtFormato.Fecha = New Date(CType(0, Long))
        Me.txtFormato.Hora = Nothing
        Me.txtFormato.Location = New System.Drawing.Point(22, 446)
        Me.txtFormato.MaxCaracteres = CType(16, Short)
        Me.txtFormato.Name = "txtFormato"
        Me.txtFormato.Oracion = True
        Me.txtFormato.Size = New System.Drawing.Size(335, 20)
        Me.txtFormato.TabIndex = 23
        Me.txtFormato.Texto = Nothing
        Me.txtFormato.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtFormato.Valor = 0.0R
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(24, 430)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Formato de Impresión"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 148)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Mostrar los Documentos"
        '
        'lstDoctos
        '
        Me.lstDoctos.FormattingEnabled = True
        Me.lstDoctos.Location = New System.Drawing.Point(96, 164)
        Me.lstDoctos.Name = "lstDoctos"
        Me.lstDoctos.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstDoctos.Size = New System.Drawing.Size(255, 82)
        Me.lstDoctos.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(205, 298)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Folio Fin"
        '
        'txtFolioFin
        '
        Me.txtFolioFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioFin.ButtonVisible = False
        Me.txtFolioFin.Fecha = New Date(CType(0, Long))
        Me.txtFolioFin.Hora = Nothing
        Me.txtFolioFin.Location = New System.Drawing.Point(262, 298)
        Me.txtFolioFin.MaxCaracteres = CType(16, Short)
        Me.txtFolioFin.Name = "txtFolioFin"
        Me.txtFolioFin.Oracion = False
        Me.txtFolioFin.Size = New System.Drawing.Size(67, 20)
        Me.txtFolioFin.TabIndex = 17
        Me.txtFolioFin.Texto = Nothing
        Me.txtFolioFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtFolioFin.Valor = 0.0R
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(42, 298)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Folio Ini"
        '
        'txtFolioIni
        '
        Me.txtFolioIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioIni.ButtonVisible = False
        Me.txtFolioIni.Fecha = New Date(CType(0, Long))
        Me.txtFolioIni.Hora = Nothing
        Me.txtFolioIni.Location = New System.Drawing.Point(96, 298)
        Me.txtFolioIni.MaxCaracteres = CType(16, Short)
        Me.txtFolioIni.Name = "txtFolioIni"
        Me.txtFolioIni.Oracion = False
        Me.txtFolioIni.Size = New System.Drawing.Size(67, 20)
        Me.txtFolioIni.TabIndex = 15
        Me.txtFolioIni.Texto = Nothing
        Me.txtFolioIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtFolioIni.Valor = 0.0R
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(60, 265)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Serie"
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(170, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 24
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(96, 263)
        Me.txtSerie.MaxCaracteres = CType(16, Short)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Size = New System.Drawing.Size(67, 20)
        Me.txtSerie.TabIndex = 13
        Me.txtSerie.Texto = Nothing
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtSerie.Valor = 0.0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 375)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Titulo del Reporte"
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(22, 391)
        Me.txtTitulo.MaxCaracteres = CType(100, Short)
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = True
        Me.txtTitulo.Size = New System.Drawing.Size(335, 20)
        Me.txtTitulo.TabIndex = 21
        Me.txtTitulo.Texto = "REPORTE GENERAL DE COMPRAS"
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtTitulo.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(48, 337)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Usuario"
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.ButtonVisible = True
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(96, 335)
        Me.txtUsuario.MaxCaracteres = CType(16, Short)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Size = New System.Drawing.Size(95, 20)
        Me.txtUsuario.TabIndex = 19
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtUsuario.Valor = 0.0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Compras del Periodo"
        '
        'txtHasta
        '
        Me.txtHasta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHasta.BackColor = System.Drawing.Color.DarkGray
        Me.txtHasta.ButtonVisible = True
        Me.txtHasta.Fecha = New Date(CType(0, Long))
        Me.txtHasta.Hora = Nothing
        Me.txtHasta.Location = New System.Drawing.Point(262, 105)
        Me.txtHasta.MaxCaracteres = CType(0, Short)
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Oracion = False
        Me.txtHasta.Size = New System.Drawing.Size(89, 20)
        Me.txtHasta.TabIndex = 9
        Me.txtHasta.Texto = Nothing
        Me.txtHasta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FECHA
        Me.txtHasta.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(211, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Hasta"
        '
        'txtDesde
        '
        Me.txtDesde.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesde.BackColor = System.Drawing.Color.DarkGray
        Me.txtDesde.ButtonVisible = True
        Me.txtDesde.Fecha = New Date(CType(0, Long))
        Me.txtDesde.Hora = Nothing
        Me.txtDesde.Location = New System.Drawing.Point(96, 104)
        Me.txtDesde.MaxCaracteres = CType(0, Short)
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Oracion = False
        Me.txtDesde.Size = New System.Drawing.Size(89, 20)
        Me.txtDesde.TabIndex = 7
        Me.txtDesde.Texto = Nothing
        Me.txtDesde.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FECHA
        Me.txtDesde.Valor = 0.0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(42, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Desde"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Rango de Proveedores"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(220, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Hasta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtProveedorFin
        '
        Me.txtProveedorFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedorFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedorFin.ButtonVisible = True
        Me.txtProveedorFin.Fecha = New Date(CType(0, Long))
        Me.txtProveedorFin.Hora = Nothing
        Me.txtProveedorFin.Location = New System.Drawing.Point(262, 35)
        Me.txtProveedorFin.MaxCaracteres = CType(16, Short)
        Me.txtProveedorFin.Name = "txtProveedorFin"
        Me.txtProveedorFin.Oracion = False
        Me.txtProveedorFin.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedorFin.TabIndex = 4
        Me.txtProveedorFin.Texto = Nothing
        Me.txtProveedorFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtProveedorFin.Valor = 0.0R
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(45, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Desde"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(267, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 25
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtProveedorIni
        '
        Me.txtProveedorIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedorIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedorIni.ButtonVisible = True
        Me.txtProveedorIni.Fecha = New Date(CType(0, Long))
        Me.txtProveedorIni.Hora = Nothing
        Me.txtProveedorIni.Location = New System.Drawing.Point(90, 35)
        Me.txtProveedorIni.MaxCaracteres = CType(16, Short)
        Me.txtProveedorIni.Name = "txtProveedorIni"
        Me.txtProveedorIni.Oracion = False
        Me.txtProveedorIni.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedorIni.TabIndex = 2
        Me.txtProveedorIni.Texto = Nothing
        Me.txtProveedorIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.ALFANUMERICO
        Me.txtProveedorIni.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 479)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(364, 24)
        Me.Panel1.TabIndex = 123
        '
        'frmFiltro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(364, 503)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtFormato)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lstDoctos)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtFolioFin)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtFolioIni)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtHasta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDesde)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProveedorFin)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtProveedorIni)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmFiltro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filtro para reporte General de Compras"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lstDoctos As System.Windows.Forms.ListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFolioFin As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFolioIni As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHasta As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesde As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProveedorFin As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtProveedorIni As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
