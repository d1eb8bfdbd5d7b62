<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferencias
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReferencias))
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optCotizaciones = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsPOS.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(603, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsPOS.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(700, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 349)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(797, 24)
        Me.Panel1.TabIndex = 92
        '
        'optCotizaciones
        '
        Me.optCotizaciones.AutoSize = True
        Me.optCotizaciones.Location = New System.Drawing.Point(66, 43)
        Me.optCotizaciones.Name = "optCotizaciones"
        Me.optCotizaciones.Size = New System.Drawing.Size(85, 17)
        Me.optCotizaciones.TabIndex = 85
        Me.optCotizaciones.Text = "Cotizaciones"
        Me.optCotizaciones.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnRefresh)
        Me.Panel2.Controls.Add(Me.optCotizaciones)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.txtCliente)
        Me.Panel2.Controls.Add(Me.txtNombreCliente)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(797, 68)
        Me.Panel2.TabIndex = 93
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(543, 10)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(23, 23)
        Me.btnRefresh.TabIndex = 88
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 84
        Me.Label11.Text = "Cliente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(66, 12)
        Me.txtCliente.MaxCaracteres = CType(16, Short)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 83
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCliente.Valor = 0.0R
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(167, 12)
        Me.txtNombreCliente.MaxCaracteres = CType(16, Short)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreCliente.TabIndex = 82
        Me.txtNombreCliente.Texto = Nothing
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtNombreCliente.Valor = 0.0R
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Location = New System.Drawing.Point(0, 68)
        Me.Grid.Margin = New System.Windows.Forms.Padding(5)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(797, 281)
        Me.Grid.TabIndex = 95
        '
        'frmReferencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(797, 373)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmReferencias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enlazar con Cotización"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optCotizaciones As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
End Class
