<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAplicarAbonosCxC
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
        Me.gridDuplicados = New System.Windows.Forms.DataGridView()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridDuplicados
        '
        Me.gridDuplicados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDuplicados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDuplicados.Location = New System.Drawing.Point(82, 41)
        Me.gridDuplicados.Name = "gridDuplicados"
        Me.gridDuplicados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDuplicados.Size = New System.Drawing.Size(530, 276)
        Me.gridDuplicados.TabIndex = 147
        '
        'btnMostrar
        '
        Me.btnMostrar.Location = New System.Drawing.Point(82, 12)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(136, 23)
        Me.btnMostrar.TabIndex = 146
        Me.btnMostrar.Text = "Duplicados"
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(476, 326)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(136, 23)
        Me.btnAceptar.TabIndex = 148
        Me.btnAceptar.Text = "Resolver"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(82, 325)
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(375, 23)
        Me.PBar.TabIndex = 149
        '
        'frmAplicarAbonos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 370)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gridDuplicados)
        Me.Controls.Add(Me.btnMostrar)
        Me.Name = "frmAplicarAbonos"
        Me.Text = "frmAplicarAbonos"
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridDuplicados As System.Windows.Forms.DataGridView
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
End Class
