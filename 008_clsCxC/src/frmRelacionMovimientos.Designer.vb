<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelacionMovimientos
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
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.gridCxC = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboConcepto = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.gridCliente = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.gridCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.btnCerrar)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 488)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1003, 24)
        Me.Panel3.TabIndex = 50
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(906, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gridCxC)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gridCliente)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Size = New System.Drawing.Size(1003, 488)
        Me.SplitContainer2.SplitterDistance = 264
        Me.SplitContainer2.SplitterWidth = 2
        Me.SplitContainer2.TabIndex = 51
        '
        'gridCxC
        '
        Me.gridCxC.AllowUserToAddRows = False
        Me.gridCxC.AllowUserToDeleteRows = False
        Me.gridCxC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCxC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCxC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCxC.Location = New System.Drawing.Point(0, 35)
        Me.gridCxC.Margin = New System.Windows.Forms.Padding(5)
        Me.gridCxC.Name = "gridCxC"
        Me.gridCxC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCxC.Size = New System.Drawing.Size(999, 225)
        Me.gridCxC.TabIndex = 51
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(999, 35)
        Me.Panel4.TabIndex = 50
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnRefresh)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Controls.Add(Me.cboConcepto)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.txtCliente)
        Me.Panel6.Controls.Add(Me.txtFechaFin)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Controls.Add(Me.txtFechaIni)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(866, 35)
        Me.Panel6.TabIndex = 62
        '
        'btnRefresh
        '
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(747, 5)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(68, 23)
        Me.btnRefresh.TabIndex = 93
        Me.btnRefresh.Text = "Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Cliente"
        '
        'cboConcepto
        '
        Me.cboConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConcepto.FormattingEnabled = True
        Me.cboConcepto.Items.AddRange(New Object() {"PENDIENTES", "SALDADOS", "TODOS"})
        Me.cboConcepto.Location = New System.Drawing.Point(475, 8)
        Me.cboConcepto.Name = "cboConcepto"
        Me.cboConcepto.Size = New System.Drawing.Size(255, 21)
        Me.cboConcepto.TabIndex = 53
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(417, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Ver Movs"
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(48, 10)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(87, 20)
        Me.txtCliente.TabIndex = 53
        Me.txtCliente.Texto = "TODOS"
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCliente.Valor = 0R
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(312, 8)
        Me.txtFechaFin.MaxCaracteres = 16
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaFin.TabIndex = 43
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaCorta
        Me.txtFechaFin.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(166, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Periodo"
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(219, 9)
        Me.txtFechaIni.MaxCaracteres = 16
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaIni.TabIndex = 43
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaCorta
        Me.txtFechaIni.Valor = 0R
        '
        'gridCliente
        '
        Me.gridCliente.AllowUserToAddRows = False
        Me.gridCliente.AllowUserToDeleteRows = False
        Me.gridCliente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCliente.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCliente.Location = New System.Drawing.Point(0, 35)
        Me.gridCliente.Margin = New System.Windows.Forms.Padding(5)
        Me.gridCliente.Name = "gridCliente"
        Me.gridCliente.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCliente.Size = New System.Drawing.Size(999, 183)
        Me.gridCliente.TabIndex = 50
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(999, 35)
        Me.Panel2.TabIndex = 49
        '
        'frmRelacionMovimientos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 512)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "frmRelacionMovimientos"
        Me.Text = "Relación de Movimientos"
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.gridCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Private WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents gridCxC As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboConcepto As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents gridCliente As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
