<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuadraCxC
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
        Me.btnCuadrarCxC = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.btnElminar = New System.Windows.Forms.Button()
        Me.btnProcesarCxC = New System.Windows.Forms.Button()
        Me.txtConcepto = New ClassLibrary1.UserControl1()
        Me.btnSaldos0 = New System.Windows.Forms.Button()
        Me.btnDuplicados = New System.Windows.Forms.Button()
        Me.gridDuplicados = New System.Windows.Forms.DataGridView()
        Me.btnAplicar = New System.Windows.Forms.Button()
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCuadrarCxC
        '
        Me.btnCuadrarCxC.Location = New System.Drawing.Point(136, 102)
        Me.btnCuadrarCxC.Name = "btnCuadrarCxC"
        Me.btnCuadrarCxC.Size = New System.Drawing.Size(136, 23)
        Me.btnCuadrarCxC.TabIndex = 0
        Me.btnCuadrarCxC.Text = "Calculo de CxC"
        Me.btnCuadrarCxC.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Eliminar movimientos anteriores a"
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha.ButtonVisible = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(16, 50)
        Me.txtFecha.MaxCaracteres = 0
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(114, 20)
        Me.txtFecha.TabIndex = 139
        Me.txtFecha.Texto = ""
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.SoloFecha
        Me.txtFecha.Valor = 0.0R
        '
        'btnElminar
        '
        Me.btnElminar.Location = New System.Drawing.Point(136, 50)
        Me.btnElminar.Name = "btnElminar"
        Me.btnElminar.Size = New System.Drawing.Size(136, 23)
        Me.btnElminar.TabIndex = 140
        Me.btnElminar.Text = "Eliminar"
        Me.btnElminar.UseVisualStyleBackColor = True
        '
        'btnProcesarCxC
        '
        Me.btnProcesarCxC.Location = New System.Drawing.Point(136, 152)
        Me.btnProcesarCxC.Name = "btnProcesarCxC"
        Me.btnProcesarCxC.Size = New System.Drawing.Size(136, 23)
        Me.btnProcesarCxC.TabIndex = 142
        Me.btnProcesarCxC.Text = "Reprocesar CxC"
        Me.btnProcesarCxC.UseVisualStyleBackColor = True
        '
        'txtConcepto
        '
        Me.txtConcepto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtConcepto.BackColor = System.Drawing.Color.DarkGray
        Me.txtConcepto.ButtonVisible = False
        Me.txtConcepto.Fecha = New Date(CType(0, Long))
        Me.txtConcepto.Hora = Nothing
        Me.txtConcepto.Location = New System.Drawing.Point(16, 152)
        Me.txtConcepto.MaxCaracteres = 0
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Oracion = False
        Me.txtConcepto.Password = False
        Me.txtConcepto.Size = New System.Drawing.Size(114, 20)
        Me.txtConcepto.TabIndex = 141
        Me.txtConcepto.Texto = ""
        Me.txtConcepto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtConcepto.Valor = 0.0R
        '
        'btnSaldos0
        '
        Me.btnSaldos0.Location = New System.Drawing.Point(136, 214)
        Me.btnSaldos0.Name = "btnSaldos0"
        Me.btnSaldos0.Size = New System.Drawing.Size(136, 23)
        Me.btnSaldos0.TabIndex = 143
        Me.btnSaldos0.Text = "Saldos = 0"
        Me.btnSaldos0.UseVisualStyleBackColor = True
        '
        'btnDuplicados
        '
        Me.btnDuplicados.Location = New System.Drawing.Point(16, 267)
        Me.btnDuplicados.Name = "btnDuplicados"
        Me.btnDuplicados.Size = New System.Drawing.Size(136, 23)
        Me.btnDuplicados.TabIndex = 144
        Me.btnDuplicados.Text = "Duplicados"
        Me.btnDuplicados.UseVisualStyleBackColor = True
        '
        'gridDuplicados
        '
        Me.gridDuplicados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDuplicados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDuplicados.Location = New System.Drawing.Point(16, 296)
        Me.gridDuplicados.Name = "gridDuplicados"
        Me.gridDuplicados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDuplicados.Size = New System.Drawing.Size(530, 186)
        Me.gridDuplicados.TabIndex = 145
        '
        'btnAplicar
        '
        Me.btnAplicar.Location = New System.Drawing.Point(361, 47)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(136, 23)
        Me.btnAplicar.TabIndex = 146
        Me.btnAplicar.Text = "Aplicar Abonos"
        Me.btnAplicar.UseVisualStyleBackColor = True
        '
        'frmCuadraCxC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 494)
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
        Me.Name = "frmCuadraCxC"
        Me.Text = "frmCuadraCxC"
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCuadrarCxC As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents btnElminar As System.Windows.Forms.Button
    Friend WithEvents btnProcesarCxC As System.Windows.Forms.Button
    Friend WithEvents txtConcepto As ClassLibrary1.UserControl1
    Friend WithEvents btnSaldos0 As System.Windows.Forms.Button
    Friend WithEvents btnDuplicados As System.Windows.Forms.Button
    Friend WithEvents gridDuplicados As System.Windows.Forms.DataGridView
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
End Class
