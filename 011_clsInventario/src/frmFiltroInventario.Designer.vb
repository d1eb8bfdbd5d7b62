<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroInventario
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
        Me.txtTitulo = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.txtLinea = New ClassLibrary1.UserControl1()
        Me.txtMarca = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodFinal = New ClassLibrary1.UserControl1()
        Me.txtCodInicial = New ClassLibrary1.UserControl1()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(89, 231)
        Me.txtTitulo.MaxCaracteres = 16
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = False
        Me.txtTitulo.Password = False
        Me.txtTitulo.Size = New System.Drawing.Size(309, 20)
        Me.txtTitulo.TabIndex = 81
        Me.txtTitulo.Texto = "REPORTE DE INVENTARIO"
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtTitulo.Valor = 0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(46, 234)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "Titulo"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.ButtonVisible = True
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(95, 27)
        Me.txtDescripcion.MaxCaracteres = 16
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.Size = New System.Drawing.Size(286, 20)
        Me.txtDescripcion.TabIndex = 69
        Me.txtDescripcion.Texto = Nothing
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtDescripcion.Valor = 0R
        '
        'txtLinea
        '
        Me.txtLinea.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLinea.BackColor = System.Drawing.SystemColors.Control
        Me.txtLinea.ButtonVisible = False
        Me.txtLinea.Fecha = New Date(CType(0, Long))
        Me.txtLinea.Hora = Nothing
        Me.txtLinea.Location = New System.Drawing.Point(89, 193)
        Me.txtLinea.MaxCaracteres = 16
        Me.txtLinea.Name = "txtLinea"
        Me.txtLinea.Oracion = False
        Me.txtLinea.Password = False
        Me.txtLinea.Size = New System.Drawing.Size(95, 20)
        Me.txtLinea.TabIndex = 79
        Me.txtLinea.Texto = Nothing
        Me.txtLinea.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtLinea.Valor = 0R
        '
        'txtMarca
        '
        Me.txtMarca.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMarca.BackColor = System.Drawing.SystemColors.Control
        Me.txtMarca.ButtonVisible = False
        Me.txtMarca.Fecha = New Date(CType(0, Long))
        Me.txtMarca.Hora = Nothing
        Me.txtMarca.Location = New System.Drawing.Point(89, 167)
        Me.txtMarca.MaxCaracteres = 16
        Me.txtMarca.Name = "txtMarca"
        Me.txtMarca.Oracion = False
        Me.txtMarca.Password = False
        Me.txtMarca.Size = New System.Drawing.Size(95, 20)
        Me.txtMarca.TabIndex = 77
        Me.txtMarca.Texto = Nothing
        Me.txtMarca.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtMarca.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(46, 193)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 78
        Me.Label3.Text = "Linea"
        '
        'txtCodFinal
        '
        Me.txtCodFinal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodFinal.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodFinal.ButtonVisible = True
        Me.txtCodFinal.Fecha = New Date(CType(0, Long))
        Me.txtCodFinal.Hora = Nothing
        Me.txtCodFinal.Location = New System.Drawing.Point(95, 90)
        Me.txtCodFinal.MaxCaracteres = 16
        Me.txtCodFinal.Name = "txtCodFinal"
        Me.txtCodFinal.Oracion = False
        Me.txtCodFinal.Password = False
        Me.txtCodFinal.Size = New System.Drawing.Size(95, 20)
        Me.txtCodFinal.TabIndex = 73
        Me.txtCodFinal.Texto = Nothing
        Me.txtCodFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtCodFinal.Valor = 0R
        '
        'txtCodInicial
        '
        Me.txtCodInicial.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodInicial.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodInicial.ButtonVisible = True
        Me.txtCodInicial.Fecha = New Date(CType(0, Long))
        Me.txtCodInicial.Hora = Nothing
        Me.txtCodInicial.Location = New System.Drawing.Point(95, 64)
        Me.txtCodInicial.MaxCaracteres = 16
        Me.txtCodInicial.Name = "txtCodInicial"
        Me.txtCodInicial.Oracion = False
        Me.txtCodInicial.Password = False
        Me.txtCodInicial.Size = New System.Drawing.Size(95, 20)
        Me.txtCodInicial.TabIndex = 71
        Me.txtCodInicial.Texto = Nothing
        Me.txtCodInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtCodInicial.Valor = 0R
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(89, 141)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedor.TabIndex = 75
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.STR
        Me.txtProveedor.Valor = 0R
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(222, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 14
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 270)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(416, 24)
        Me.Panel1.TabIndex = 82
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(319, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(26, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "Descripción"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(68, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 13)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "al"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 70
        Me.Label4.Text = "Codigo del"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "Marca"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 141)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "Proveedor"
        '
        'frmFiltroInventario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 294)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.txtLinea)
        Me.Controls.Add(Me.txtMarca)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCodFinal)
        Me.Controls.Add(Me.txtCodInicial)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmFiltroInventario"
        Me.Text = "frmFiltroInventario"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents txtLinea As ClassLibrary1.UserControl1
    Friend WithEvents txtMarca As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCodFinal As ClassLibrary1.UserControl1
    Friend WithEvents txtCodInicial As ClassLibrary1.UserControl1
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
