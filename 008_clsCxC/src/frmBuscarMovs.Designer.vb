<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarMovs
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
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.gridCxC = New System.Windows.Forms.DataGridView
        Me.txtFolioConcepto = New ClassLibrary1.UserControl1
        Me.lblFolioConcepto = New System.Windows.Forms.Label
        Me.cboConcepto = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDocumento = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtReferencia = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 383)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(809, 24)
        Me.Panel1.TabIndex = 135
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(712, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 10
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnSearch.Location = New System.Drawing.Point(451, 78)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(33, 22)
        Me.btnSearch.TabIndex = 133
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'gridCxC
        '
        Me.gridCxC.AllowUserToAddRows = False
        Me.gridCxC.AllowUserToDeleteRows = False
        Me.gridCxC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCxC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCxC.Location = New System.Drawing.Point(4, 119)
        Me.gridCxC.Margin = New System.Windows.Forms.Padding(5)
        Me.gridCxC.Name = "gridCxC"
        Me.gridCxC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCxC.Size = New System.Drawing.Size(798, 254)
        Me.gridCxC.TabIndex = 134
        '
        'txtFolioConcepto
        '
        Me.txtFolioConcepto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioConcepto.BackColor = System.Drawing.Color.DarkGray
        Me.txtFolioConcepto.ButtonVisible = False
        Me.txtFolioConcepto.Enabled = False
        Me.txtFolioConcepto.Fecha = New Date(CType(0, Long))
        Me.txtFolioConcepto.Hora = Nothing
        Me.txtFolioConcepto.Location = New System.Drawing.Point(339, 79)
        Me.txtFolioConcepto.MaxCaracteres = 0
        Me.txtFolioConcepto.Name = "txtFolioConcepto"
        Me.txtFolioConcepto.Oracion = False
        Me.txtFolioConcepto.Password = False
        Me.txtFolioConcepto.Size = New System.Drawing.Size(97, 20)
        Me.txtFolioConcepto.TabIndex = 132
        Me.txtFolioConcepto.Texto = Nothing
        Me.txtFolioConcepto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Integers
        Me.txtFolioConcepto.Valor = 0
        '
        'lblFolioConcepto
        '
        Me.lblFolioConcepto.AutoSize = True
        Me.lblFolioConcepto.Enabled = False
        Me.lblFolioConcepto.Location = New System.Drawing.Point(255, 82)
        Me.lblFolioConcepto.Name = "lblFolioConcepto"
        Me.lblFolioConcepto.Size = New System.Drawing.Size(78, 13)
        Me.lblFolioConcepto.TabIndex = 131
        Me.lblFolioConcepto.Text = "Folio Concepto"
        '
        'cboConcepto
        '
        Me.cboConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConcepto.FormattingEnabled = True
        Me.cboConcepto.Location = New System.Drawing.Point(72, 79)
        Me.cboConcepto.Name = "cboConcepto"
        Me.cboConcepto.Size = New System.Drawing.Size(155, 21)
        Me.cboConcepto.TabIndex = 130
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 129
        Me.Label3.Text = "Concepto"
        '
        'txtDocumento
        '
        Me.txtDocumento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDocumento.BackColor = System.Drawing.Color.DarkGray
        Me.txtDocumento.ButtonVisible = False
        Me.txtDocumento.Fecha = New Date(CType(0, Long))
        Me.txtDocumento.Hora = Nothing
        Me.txtDocumento.Location = New System.Drawing.Point(72, 41)
        Me.txtDocumento.MaxCaracteres = 0
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Oracion = False
        Me.txtDocumento.Password = False
        Me.txtDocumento.Size = New System.Drawing.Size(155, 20)
        Me.txtDocumento.TabIndex = 128
        Me.txtDocumento.Texto = Nothing
        Me.txtDocumento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Integers
        Me.txtDocumento.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Documento"
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.BackColor = System.Drawing.Color.DarkGray
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(72, 15)
        Me.txtReferencia.MaxCaracteres = 0
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.Size = New System.Drawing.Size(155, 20)
        Me.txtReferencia.TabIndex = 126
        Me.txtReferencia.Texto = Nothing
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Integers
        Me.txtReferencia.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Referencia"
        '
        'frmBuscarMovs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 407)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.gridCxC)
        Me.Controls.Add(Me.txtFolioConcepto)
        Me.Controls.Add(Me.lblFolioConcepto)
        Me.Controls.Add(Me.cboConcepto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDocumento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmBuscarMovs"
        Me.Text = "frmBuscarMovs"
        Me.Panel1.ResumeLayout(False)
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents gridCxC As System.Windows.Forms.DataGridView
    Friend WithEvents txtFolioConcepto As ClassLibrary1.UserControl1
    Friend WithEvents lblFolioConcepto As System.Windows.Forms.Label
    Friend WithEvents cboConcepto As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDocumento As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
