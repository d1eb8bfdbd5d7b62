<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHerramientas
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
        Me.btnPendXSurtir = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnEliminaCaracteres = New System.Windows.Forms.Button()
        Me.btnPrecios = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAuditoria = New System.Windows.Forms.Button()
        Me.btnCxC = New System.Windows.Forms.Button()
        Me.btnAlta = New System.Windows.Forms.Button()
        Me.btnProveedores = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.btnRemision = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnEjecucion = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnPendientes = New System.Windows.Forms.Button()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.btnRecibir = New System.Windows.Forms.Button()
        Me.cmdActualización = New System.Windows.Forms.Button()
        Me.btnZebra = New System.Windows.Forms.Button()
        Me.btnCxP = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Img1 = New System.Windows.Forms.PictureBox()
        Me.btnLotes = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPendXSurtir
        '
        Me.btnPendXSurtir.Enabled = False
        Me.btnPendXSurtir.Location = New System.Drawing.Point(12, 12)
        Me.btnPendXSurtir.Name = "btnPendXSurtir"
        Me.btnPendXSurtir.Size = New System.Drawing.Size(268, 31)
        Me.btnPendXSurtir.TabIndex = 0
        Me.btnPendXSurtir.Text = "Re-Calculo de Pend x Surtir"
        Me.btnPendXSurtir.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(12, 49)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(268, 31)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Re-Calculo de Existencias"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(12, 123)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(268, 31)
        Me.btnReset.TabIndex = 3
        Me.btnReset.Text = "Resetear sistema"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnEliminaCaracteres
        '
        Me.btnEliminaCaracteres.Enabled = False
        Me.btnEliminaCaracteres.Location = New System.Drawing.Point(12, 86)
        Me.btnEliminaCaracteres.Name = "btnEliminaCaracteres"
        Me.btnEliminaCaracteres.Size = New System.Drawing.Size(268, 31)
        Me.btnEliminaCaracteres.TabIndex = 2
        Me.btnEliminaCaracteres.Text = "Eliminar caracteres ' en descripción"
        Me.btnEliminaCaracteres.UseVisualStyleBackColor = True
        '
        'btnPrecios
        '
        Me.btnPrecios.Location = New System.Drawing.Point(874, 199)
        Me.btnPrecios.Name = "btnPrecios"
        Me.btnPrecios.Size = New System.Drawing.Size(268, 31)
        Me.btnPrecios.TabIndex = 2
        Me.btnPrecios.Text = "Importar precios de Access"
        Me.btnPrecios.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 160)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(268, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Inicializar solo el inventario"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(296, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Existencias a 0, eliminar MINV"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(1149, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(203, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Importa Precios desde archivo de Access"
        '
        'btnAuditoria
        '
        Me.btnAuditoria.Enabled = False
        Me.btnAuditoria.Location = New System.Drawing.Point(891, 452)
        Me.btnAuditoria.Name = "btnAuditoria"
        Me.btnAuditoria.Size = New System.Drawing.Size(268, 27)
        Me.btnAuditoria.TabIndex = 6
        Me.btnAuditoria.Text = "Auditoria"
        Me.btnAuditoria.UseVisualStyleBackColor = True
        Me.btnAuditoria.Visible = False
        '
        'btnCxC
        '
        Me.btnCxC.Location = New System.Drawing.Point(14, 259)
        Me.btnCxC.Name = "btnCxC"
        Me.btnCxC.Size = New System.Drawing.Size(124, 27)
        Me.btnCxC.TabIndex = 6
        Me.btnCxC.Text = "Recalculo de CxC"
        Me.btnCxC.UseVisualStyleBackColor = True
        '
        'btnAlta
        '
        Me.btnAlta.Location = New System.Drawing.Point(14, 321)
        Me.btnAlta.Name = "btnAlta"
        Me.btnAlta.Size = New System.Drawing.Size(268, 27)
        Me.btnAlta.TabIndex = 8
        Me.btnAlta.Text = "Alta de Inventario desde Excel"
        Me.btnAlta.UseVisualStyleBackColor = True
        '
        'btnProveedores
        '
        Me.btnProveedores.Location = New System.Drawing.Point(12, 354)
        Me.btnProveedores.Name = "btnProveedores"
        Me.btnProveedores.Size = New System.Drawing.Size(268, 27)
        Me.btnProveedores.TabIndex = 9
        Me.btnProveedores.Text = "Alta de Proveedores desde Excel"
        Me.btnProveedores.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 387)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(268, 27)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Alta de Clientes desde Excel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(1062, 128)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(97, 44)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(1012, 290)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(88, 29)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(1062, 25)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(97, 44)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "Duplicados Dalvenia"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Button7
        '
        Me.Button7.Enabled = False
        Me.Button7.Location = New System.Drawing.Point(1062, 75)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(97, 44)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "Duplicados Dalvenia Nombre"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'btnRemision
        '
        Me.btnRemision.Enabled = False
        Me.btnRemision.Location = New System.Drawing.Point(749, 33)
        Me.btnRemision.Name = "btnRemision"
        Me.btnRemision.Size = New System.Drawing.Size(153, 29)
        Me.btnRemision.TabIndex = 13
        Me.btnRemision.Text = "Consultar Remision"
        Me.btnRemision.UseVisualStyleBackColor = True
        Me.btnRemision.Visible = False
        '
        'Button8
        '
        Me.Button8.Enabled = False
        Me.Button8.Location = New System.Drawing.Point(749, 92)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(153, 29)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "Actualiza Remisión"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'btnBackup
        '
        Me.btnBackup.Location = New System.Drawing.Point(871, 345)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(268, 27)
        Me.btnBackup.TabIndex = 15
        Me.btnBackup.Text = "Respaldo de Base de Datos"
        Me.btnBackup.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(15, 189)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(265, 31)
        Me.Button9.TabIndex = 5
        Me.Button9.Text = "Auditor de Inventario"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'txtSQL
        '
        Me.txtSQL.Location = New System.Drawing.Point(335, 272)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.Size = New System.Drawing.Size(274, 100)
        Me.txtSQL.TabIndex = 16
        Me.txtSQL.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(332, 257)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Consulta de Ejecución"
        '
        'btnEjecucion
        '
        Me.btnEjecucion.Location = New System.Drawing.Point(533, 379)
        Me.btnEjecucion.Name = "btnEjecucion"
        Me.btnEjecucion.Size = New System.Drawing.Size(75, 23)
        Me.btnEjecucion.TabIndex = 17
        Me.btnEjecucion.TabStop = False
        Me.btnEjecucion.Text = "Ejecución"
        Me.btnEjecucion.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.Location = New System.Drawing.Point(1025, 263)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(75, 23)
        Me.btn0.TabIndex = 20
        Me.btn0.Text = "0's"
        Me.btn0.UseVisualStyleBackColor = True
        Me.btn0.Visible = False
        '
        'btnPendientes
        '
        Me.btnPendientes.Location = New System.Drawing.Point(12, 446)
        Me.btnPendientes.Name = "btnPendientes"
        Me.btnPendientes.Size = New System.Drawing.Size(266, 33)
        Me.btnPendientes.TabIndex = 11
        Me.btnPendientes.Text = "Calculo de Pendientes por Surtir"
        Me.btnPendientes.UseVisualStyleBackColor = True
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(308, 574)
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(300, 28)
        Me.PBar.TabIndex = 22
        '
        'btnRecibir
        '
        Me.btnRecibir.Location = New System.Drawing.Point(12, 485)
        Me.btnRecibir.Name = "btnRecibir"
        Me.btnRecibir.Size = New System.Drawing.Size(266, 33)
        Me.btnRecibir.TabIndex = 12
        Me.btnRecibir.Text = "Calculo de Pendientes por Recibir"
        Me.btnRecibir.UseVisualStyleBackColor = True
        '
        'cmdActualización
        '
        Me.cmdActualización.Location = New System.Drawing.Point(12, 574)
        Me.cmdActualización.Name = "cmdActualización"
        Me.cmdActualización.Size = New System.Drawing.Size(265, 30)
        Me.cmdActualización.TabIndex = 14
        Me.cmdActualización.Text = "Actualización de precios especial"
        Me.cmdActualización.UseVisualStyleBackColor = True
        '
        'btnZebra
        '
        Me.btnZebra.Location = New System.Drawing.Point(891, 518)
        Me.btnZebra.Name = "btnZebra"
        Me.btnZebra.Size = New System.Drawing.Size(199, 29)
        Me.btnZebra.TabIndex = 25
        Me.btnZebra.Text = "Imprimir etiquetas &Zebra"
        Me.btnZebra.UseVisualStyleBackColor = True
        Me.btnZebra.Visible = False
        '
        'btnCxP
        '
        Me.btnCxP.Location = New System.Drawing.Point(153, 259)
        Me.btnCxP.Name = "btnCxP"
        Me.btnCxP.Size = New System.Drawing.Size(126, 27)
        Me.btnCxP.TabIndex = 7
        Me.btnCxP.Text = "Recalculo de CxP"
        Me.btnCxP.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(296, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(347, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Resetea al sistema (Inventarios a 0, saldos, borra todos los documentos)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(296, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Toma como Base el MINV"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(12, 538)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(265, 30)
        Me.Button10.TabIndex = 13
        Me.Button10.Text = "Alta de promociones en Inventario (Sep 2016)"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(614, 578)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(28, 23)
        Me.Button11.TabIndex = 29
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(564, 13)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 30
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(324, 473)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(135, 56)
        Me.Button13.TabIndex = 31
        Me.Button13.Text = "Button13"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Img1
        '
        Me.Img1.Location = New System.Drawing.Point(488, 469)
        Me.Img1.Name = "Img1"
        Me.Img1.Size = New System.Drawing.Size(140, 99)
        Me.Img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Img1.TabIndex = 32
        Me.Img1.TabStop = False
        '
        'btnLotes
        '
        Me.btnLotes.Location = New System.Drawing.Point(564, 53)
        Me.btnLotes.Name = "btnLotes"
        Me.btnLotes.Size = New System.Drawing.Size(75, 23)
        Me.btnLotes.TabIndex = 33
        Me.btnLotes.Text = "Lotes"
        Me.btnLotes.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(536, 173)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(121, 71)
        Me.DataGridView1.TabIndex = 34
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(564, 90)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 23)
        Me.Button14.TabIndex = 35
        Me.Button14.Text = "Mod L-C-"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(308, 12)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(98, 31)
        Me.Button15.TabIndex = 36
        Me.Button15.Text = "Talla/Color"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(448, 76)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(50, 26)
        Me.Button16.TabIndex = 37
        Me.Button16.Text = "Button16"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(324, 421)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(98, 31)
        Me.Button17.TabIndex = 38
        Me.Button17.Text = "Costo 0"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'frmHerramientas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 616)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnLotes)
        Me.Controls.Add(Me.Img1)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCxP)
        Me.Controls.Add(Me.btnZebra)
        Me.Controls.Add(Me.cmdActualización)
        Me.Controls.Add(Me.btnRecibir)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.btnPendientes)
        Me.Controls.Add(Me.btn0)
        Me.Controls.Add(Me.btnEjecucion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSQL)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.btnRemision)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.btnProveedores)
        Me.Controls.Add(Me.btnAlta)
        Me.Controls.Add(Me.btnCxC)
        Me.Controls.Add(Me.btnAuditoria)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnEliminaCaracteres)
        Me.Controls.Add(Me.btnPrecios)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnPendXSurtir)
        Me.Name = "frmHerramientas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Menu de Herramientas"
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPendXSurtir As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnEliminaCaracteres As System.Windows.Forms.Button
    Friend WithEvents btnPrecios As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAuditoria As System.Windows.Forms.Button
    Friend WithEvents btnCxC As System.Windows.Forms.Button
    Friend WithEvents btnAlta As System.Windows.Forms.Button
    Friend WithEvents btnProveedores As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents btnRemision As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnEjecucion As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnPendientes As System.Windows.Forms.Button
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnRecibir As System.Windows.Forms.Button
    Friend WithEvents cmdActualización As System.Windows.Forms.Button
    Friend WithEvents btnZebra As System.Windows.Forms.Button
    Friend WithEvents btnCxP As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Img1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnLotes As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
End Class
