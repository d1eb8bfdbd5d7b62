<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCedulaFiscal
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExportar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lblCuantos = New System.Windows.Forms.Label
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtFechaFactIni = New ClassLibrary1.UserControl1
        Me.btnDia = New System.Windows.Forms.Button
        Me.txtFechaFactFin = New ClassLibrary1.UserControl1
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnExportar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 394)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(743, 24)
        Me.Panel1.TabIndex = 288
        '
        'btnExportar
        '
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExportar.Enabled = False
        Me.btnExportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportar.Location = New System.Drawing.Point(549, 0)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(97, 24)
        Me.btnExportar.TabIndex = 29
        Me.btnExportar.Text = "&Exp Excel"
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(646, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Location = New System.Drawing.Point(719, 43)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(13, 13)
        Me.lblCuantos.TabIndex = 287
        Me.lblCuantos.Text = "0"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(12, 59)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(720, 325)
        Me.Grid.TabIndex = 286
        Me.Grid.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 282
        Me.Label16.Text = "Periodo"
        '
        'txtFechaFactIni
        '
        Me.txtFechaFactIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactIni.Azul = False
        Me.txtFechaFactIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactIni.Bloqueado = False
        Me.txtFechaFactIni.ButtonVisible = True
        Me.txtFechaFactIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactIni.Hora = Nothing
        Me.txtFechaFactIni.Location = New System.Drawing.Point(13, 31)
        Me.txtFechaFactIni.MaxCaracteres = 16
        Me.txtFechaFactIni.Name = "txtFechaFactIni"
        Me.txtFechaFactIni.Oracion = False
        Me.txtFechaFactIni.Password = False
        Me.txtFechaFactIni.PoderEscribir = True
        Me.txtFechaFactIni.Rojo = False
        Me.txtFechaFactIni.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactIni.TabIndex = 283
        Me.txtFechaFactIni.Texto = Nothing
        Me.txtFechaFactIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactIni.Valor = 0
        '
        'btnDia
        '
        Me.btnDia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDia.Location = New System.Drawing.Point(240, 29)
        Me.btnDia.Name = "btnDia"
        Me.btnDia.Size = New System.Drawing.Size(75, 23)
        Me.btnDia.TabIndex = 285
        Me.btnDia.Text = "Mostrar"
        Me.btnDia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDia.UseVisualStyleBackColor = True
        '
        'txtFechaFactFin
        '
        Me.txtFechaFactFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactFin.Azul = False
        Me.txtFechaFactFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactFin.Bloqueado = False
        Me.txtFechaFactFin.ButtonVisible = True
        Me.txtFechaFactFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactFin.Hora = Nothing
        Me.txtFechaFactFin.Location = New System.Drawing.Point(123, 31)
        Me.txtFechaFactFin.MaxCaracteres = 16
        Me.txtFechaFactFin.Name = "txtFechaFactFin"
        Me.txtFechaFactFin.Oracion = False
        Me.txtFechaFactFin.Password = False
        Me.txtFechaFactFin.PoderEscribir = True
        Me.txtFechaFactFin.Rojo = False
        Me.txtFechaFactFin.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactFin.TabIndex = 284
        Me.txtFechaFactFin.Texto = Nothing
        Me.txtFechaFactFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactFin.Valor = 0
        '
        'frmCedulaFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 418)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblCuantos)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtFechaFactIni)
        Me.Controls.Add(Me.btnDia)
        Me.Controls.Add(Me.txtFechaFactFin)
        Me.Name = "frmCedulaFiscal"
        Me.Text = "frmCedulaFiscal"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactIni As ClassLibrary1.UserControl1
    Friend WithEvents btnDia As System.Windows.Forms.Button
    Friend WithEvents txtFechaFactFin As ClassLibrary1.UserControl1
End Class
