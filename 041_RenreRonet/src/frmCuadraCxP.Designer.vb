<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuadraCxP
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
        Me.btnAplicar = New System.Windows.Forms.Button()
        Me.gridDuplicados = New System.Windows.Forms.DataGridView()
        Me.btnDuplicados = New System.Windows.Forms.Button()
        Me.btnSaldos0 = New System.Windows.Forms.Button()
        Me.btnProcesarCxC = New System.Windows.Forms.Button()
        Me.txtConcepto = New ClassLibrary1.UserControl1()
        Me.btnElminar = New System.Windows.Forms.Button()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCuadrarCxC = New System.Windows.Forms.Button()
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAplicar
        '
        Me.btnAplicar.Location = New System.Drawing.Point(361, 40)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(136, 23)
        Me.btnAplicar.TabIndex = 156
        Me.btnAplicar.Text = "Aplicar Abonos"
        Me.btnAplicar.UseVisualStyleBackColor = True
        Me.btnAplicar.Visible = False
        '
        'gridDuplicados
        '
        Me.gridDuplicados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDuplicados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDuplicados.Location = New System.Drawing.Point(16, 289)
        Me.gridDuplicados.Name = "gridDuplicados"
        Me.gridDuplicados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDuplicados.Size = New System.Drawing.Size(530, 186)
        Me.gridDuplicados.TabIndex = 155
        '
        'btnDuplicados
        '
        Me.btnDuplicados.Location = New System.Drawing.Point(16, 260)
        Me.btnDuplicados.Name = "btnDuplicados"
        Me.btnDuplicados.Size = New System.Drawing.Size(136, 23)
        Me.btnDuplicados.TabIndex = 154
        Me.btnDuplicados.Text = "Duplicados"
        Me.btnDuplicados.UseVisualStyleBackColor = True
        '
        'btnSaldos0
        '
        Me.btnSaldos0.Location = New System.Drawing.Point(136, 207)
        Me.btnSaldos0.Name = "btnSaldos0"
        Me.btnSaldos0.Size = New System.Drawing.Size(136, 23)
        Me.btnSaldos0.TabIndex = 153
        Me.btnSaldos0.Text = "Saldos = 0"
        Me.btnSaldos0.UseVisualStyleBackColor = True
        '
        'btnProcesarCxC
        '
        Me.btnProcesarCxC.Location = New System.Drawing.Point(136, 145)
        Me.btnProcesarCxC.Name = "btnProcesarCxC"
        Me.btnProcesarCxC.Size = New System.Drawing.Size(136, 23)
        Me.btnProcesarCxC.TabIndex = 152
        Me.btnProcesarCxC.Text = "Reprocesar CxP"
        Me.btnProcesarCxC.UseVisualStyleBackColor = True
        '
        'txtConcepto
        '
        Me.txtConcepto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtConcepto.BackColor = System.Drawing.Color.DarkGray
        Me.txtConcepto.ButtonVisible = False
        Me.txtConcepto.Fecha = New Date(0L)
        Me.txtConcepto.Hora = Nothing
        Me.txtConcepto.Location = New System.Drawing.Point(16, 145)
        Me.txtConcepto.MaxCaracteres = Nothing
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Oracion = False
        Me.txtConcepto.Password = False
        Me.txtConcepto.Size = New System.Drawing.Size(114, 20)
        Me.txtConcepto.TabIndex = 151
        Me.txtConcepto.Texto = ""
        Me.txtConcepto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Autonumerico
        Me.txtConcepto.Valor = 0.0R
        '
        'btnElminar
        '
        Me.btnElminar.Location = New System.Drawing.Point(136, 43)
        Me.btnElminar.Name = "btnElminar"
        Me.btnElminar.Size = New System.Drawing.Size(136, 23)
        Me.btnElminar.TabIndex = 150
        Me.btnElminar.Text = "Eliminar"
        Me.btnElminar.UseVisualStyleBackColor = True
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha.ButtonVisible = False
        Me.txtFecha.Fecha = New Date(0L)
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(16, 43)
        Me.txtFecha.MaxCaracteres = Nothing
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(114, 20)
        Me.txtFecha.TabIndex = 149
        Me.txtFecha.Texto = ""
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 13)
        Me.Label1.TabIndex = 148
        Me.Label1.Text = "Eliminar movimientos anteriores a"
        '
        'btnCuadrarCxC
        '
        Me.btnCuadrarCxC.Location = New System.Drawing.Point(136, 95)
        Me.btnCuadrarCxC.Name = "btnCuadrarCxC"
        Me.btnCuadrarCxC.Size = New System.Drawing.Size(136, 23)
        Me.btnCuadrarCxC.TabIndex = 147
        Me.btnCuadrarCxC.Text = "Calculo de CxP"
        Me.btnCuadrarCxC.UseVisualStyleBackColor = True
        '
        'frmCuadraCxP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 484)
        Me.Controls.Add(Me.btnAplicar)
        Me.Controls.Add(Me.gridDuplicados)
        Me.Controls.Add(Me.btnDuplicados)
        Me.Controls.Add(Me.btnSaldos0)
        Me.Controls.Add(Me.btnProcesarCxC)
        Me.Controls.Add(Me.txtConcepto)
        Me.Controls.Add(Me.btnElminar)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCuadrarCxC)
        Me.Name = "frmCuadraCxP"
        Me.Text = "frmCuadraCxP"
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
    Friend WithEvents gridDuplicados As System.Windows.Forms.DataGridView
    Friend WithEvents btnDuplicados As System.Windows.Forms.Button
    Friend WithEvents btnSaldos0 As System.Windows.Forms.Button
    Friend WithEvents btnProcesarCxC As System.Windows.Forms.Button
    Friend WithEvents txtConcepto As ClassLibrary1.UserControl1
    Friend WithEvents btnElminar As System.Windows.Forms.Button
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCuadrarCxC As System.Windows.Forms.Button
End Class
