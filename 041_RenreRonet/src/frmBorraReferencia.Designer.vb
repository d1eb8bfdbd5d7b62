<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBorraReferencia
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
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridDuplicados
        '
        Me.gridDuplicados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDuplicados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridDuplicados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDuplicados.Location = New System.Drawing.Point(0, 0)
        Me.gridDuplicados.Name = "gridDuplicados"
        Me.gridDuplicados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDuplicados.Size = New System.Drawing.Size(1177, 267)
        Me.gridDuplicados.TabIndex = 146
        '
        'frmBorraReferencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1177, 267)
        Me.Controls.Add(Me.gridDuplicados)
        Me.Name = "frmBorraReferencia"
        Me.Text = "frmBorraReferencia"
        CType(Me.gridDuplicados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents gridDuplicados As System.Windows.Forms.DataGridView
End Class
