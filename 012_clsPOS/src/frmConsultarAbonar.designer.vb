<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultarAbonar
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultarAbonar))
    Me.cboRuta = New System.Windows.Forms.ComboBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.btnMostrar = New System.Windows.Forms.Button()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblAbonos = New System.Windows.Forms.Label()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.txtAbonos = New ClassLibrary1.UserControl1()
    Me.txtSaldo = New ClassLibrary1.UserControl1()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.Grid = New System.Windows.Forms.DataGridView()
    Me.PrintNordavio = New System.Drawing.Printing.PrintDocument()
    Me.prinJalviro = New System.Drawing.Printing.PrintDocument()
    Me.btnAbonar = New System.Windows.Forms.Button()
    Me.btnImprimir = New System.Windows.Forms.Button()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.btnCerrar = New System.Windows.Forms.Button()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.Panel3.SuspendLayout()
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cboRuta
    '
    Me.cboRuta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboRuta.FormattingEnabled = True
    Me.cboRuta.Location = New System.Drawing.Point(76, 19)
    Me.cboRuta.Name = "cboRuta"
    Me.cboRuta.Size = New System.Drawing.Size(121, 21)
    Me.cboRuta.TabIndex = 12
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.Label3.Location = New System.Drawing.Point(41, 23)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(30, 13)
    Me.Label3.TabIndex = 11
    Me.Label3.Text = "Ruta"
    '
    'btnMostrar
    '
    Me.btnMostrar.Image = My.Resources.Resources._1358285155_arrow_refresh
    Me.btnMostrar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnMostrar.Location = New System.Drawing.Point(215, 19)
    Me.btnMostrar.Name = "btnMostrar"
    Me.btnMostrar.Size = New System.Drawing.Size(68, 23)
    Me.btnMostrar.TabIndex = 13
    Me.btnMostrar.Text = "Mostrar"
    Me.btnMostrar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnMostrar.UseVisualStyleBackColor = True
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.Panel1.Controls.Add(Me.btnImprimir)
    Me.Panel1.Controls.Add(Me.btnAceptar)
    Me.Panel1.Controls.Add(Me.btnCerrar)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 632)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(1060, 24)
    Me.Panel1.TabIndex = 148
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(649, 14)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(66, 13)
    Me.Label1.TabIndex = 149
    Me.Label1.Text = "Saldo actual"
    '
    'lblAbonos
    '
    Me.lblAbonos.AutoSize = True
    Me.lblAbonos.Enabled = False
    Me.lblAbonos.Location = New System.Drawing.Point(860, 14)
    Me.lblAbonos.Name = "lblAbonos"
    Me.lblAbonos.Size = New System.Drawing.Size(69, 13)
    Me.lblAbonos.TabIndex = 152
    Me.lblAbonos.Text = "Total abonos"
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.txtAbonos)
    Me.Panel2.Controls.Add(Me.Label1)
    Me.Panel2.Controls.Add(Me.lblAbonos)
    Me.Panel2.Controls.Add(Me.txtSaldo)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel2.Location = New System.Drawing.Point(0, 592)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(1060, 40)
    Me.Panel2.TabIndex = 154
    '
    'txtAbonos
    '
    Me.txtAbonos.AccessibleDescription = "Caja de Texto Personalizada"
    Me.txtAbonos.Azul = True
    Me.txtAbonos.BackColor = System.Drawing.Color.DarkGray
    Me.txtAbonos.Bloqueado = False
    Me.txtAbonos.ButtonVisible = False
    Me.txtAbonos.Enabled = False
    Me.txtAbonos.Fecha = New Date(CType(0, Long))
    Me.txtAbonos.Hora = Nothing
    Me.txtAbonos.Location = New System.Drawing.Point(931, 10)
    Me.txtAbonos.MaxCaracteres = 0
    Me.txtAbonos.Name = "txtAbonos"
    Me.txtAbonos.Oracion = False
    Me.txtAbonos.Password = False
    Me.txtAbonos.PoderEscribir = False
    Me.txtAbonos.Rojo = False
    Me.txtAbonos.Size = New System.Drawing.Size(74, 20)
    Me.txtAbonos.TabIndex = 153
    Me.txtAbonos.Texto = ""
    Me.txtAbonos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
    Me.txtAbonos.Valor = CType(0, Double)
    '
    'txtSaldo
    '
    Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
    Me.txtSaldo.Azul = False
    Me.txtSaldo.BackColor = System.Drawing.Color.DarkGray
    Me.txtSaldo.Bloqueado = False
    Me.txtSaldo.ButtonVisible = False
    Me.txtSaldo.Fecha = New Date(CType(0, Long))
    Me.txtSaldo.Hora = Nothing
    Me.txtSaldo.Location = New System.Drawing.Point(718, 10)
    Me.txtSaldo.MaxCaracteres = 0
    Me.txtSaldo.Name = "txtSaldo"
    Me.txtSaldo.Oracion = False
    Me.txtSaldo.Password = False
    Me.txtSaldo.PoderEscribir = False
    Me.txtSaldo.Rojo = True
    Me.txtSaldo.Size = New System.Drawing.Size(74, 20)
    Me.txtSaldo.TabIndex = 150
    Me.txtSaldo.Texto = ""
    Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
    Me.txtSaldo.Valor = CType(0, Double)
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.cboRuta)
    Me.Panel3.Controls.Add(Me.Label3)
    Me.Panel3.Controls.Add(Me.btnAbonar)
    Me.Panel3.Controls.Add(Me.btnMostrar)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel3.Location = New System.Drawing.Point(0, 0)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(1060, 53)
    Me.Panel3.TabIndex = 155
    '
    'Grid
    '
    Me.Grid.AllowUserToAddRows = False
    Me.Grid.AllowUserToDeleteRows = False
    Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Grid.Location = New System.Drawing.Point(0, 53)
    Me.Grid.Name = "Grid"
    Me.Grid.Size = New System.Drawing.Size(1060, 539)
    Me.Grid.TabIndex = 157
    '
    'PrintNordavio
    '
    '
    'prinJalviro
    '
    '
    'btnAbonar
    '
    Me.btnAbonar.Enabled = False
    Me.btnAbonar.Image = CType(resources.GetObject("btnAbonar.Image"), System.Drawing.Image)
    Me.btnAbonar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAbonar.Location = New System.Drawing.Point(665, 17)
    Me.btnAbonar.Name = "btnAbonar"
    Me.btnAbonar.Size = New System.Drawing.Size(70, 23)
    Me.btnAbonar.TabIndex = 151
    Me.btnAbonar.Text = "Abonar"
    Me.btnAbonar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnAbonar.UseVisualStyleBackColor = True
    '
    'btnImprimir
    '
    Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
    Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnImprimir.Location = New System.Drawing.Point(790, 0)
    Me.btnImprimir.Name = "btnImprimir"
    Me.btnImprimir.Size = New System.Drawing.Size(90, 24)
    Me.btnImprimir.TabIndex = 19
    Me.btnImprimir.Text = "&Imprimir"
    Me.btnImprimir.UseVisualStyleBackColor = True
    '
    'btnAceptar
    '
    Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnAceptar.Enabled = False
    Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
    Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAceptar.Location = New System.Drawing.Point(880, 0)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(90, 24)
    Me.btnAceptar.TabIndex = 15
    Me.btnAceptar.Text = "&Aceptar"
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
    Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCerrar.Location = New System.Drawing.Point(970, 0)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(90, 24)
    Me.btnCerrar.TabIndex = 18
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'frmConsultarAbonar
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1060, 656)
    Me.Controls.Add(Me.Grid)
    Me.Controls.Add(Me.Panel3)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.Name = "frmConsultarAbonar"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Reporte por vendedor SOLDELIN"
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents cboRuta As System.Windows.Forms.ComboBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents btnMostrar As System.Windows.Forms.Button
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnImprimir As System.Windows.Forms.Button
  Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
  Friend WithEvents btnAbonar As System.Windows.Forms.Button
  Friend WithEvents txtAbonos As ClassLibrary1.UserControl1
  Friend WithEvents lblAbonos As System.Windows.Forms.Label
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents Grid As System.Windows.Forms.DataGridView
  Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
  Friend WithEvents prinJalviro As System.Drawing.Printing.PrintDocument
End Class
