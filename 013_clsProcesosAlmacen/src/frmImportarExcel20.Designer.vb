<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportarExcel20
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
        Me.optUltCosto = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtCosto = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCantidad = New ClassLibrary1.UserControl1()
        Me.btnValidar = New System.Windows.Forms.Button()
        Me.optColCosto = New System.Windows.Forms.RadioButton()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtRutaDelArchivo = New ClassLibrary1.UserControl1()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.DlgSeleccionarArchivo = New System.Windows.Forms.OpenFileDialog()
        Me.txtPestaña = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.btnRuta = New System.Windows.Forms.Button()
        Me.lblCapturado = New System.Windows.Forms.Label()
        Me.Panel4.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optUltCosto
        '
        Me.optUltCosto.AutoSize = True
        Me.optUltCosto.Location = New System.Drawing.Point(315, 375)
        Me.optUltCosto.Name = "optUltCosto"
        Me.optUltCosto.Size = New System.Drawing.Size(224, 17)
        Me.optUltCosto.TabIndex = 103
        Me.optUltCosto.Text = "Tomar COSTO_PROMEDIO de Inventario"
        Me.optUltCosto.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnAceptar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 418)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(543, 24)
        Me.Panel4.TabIndex = 100
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(349, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(446, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtCosto
        '
        Me.txtCosto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCosto.Azul = False
        Me.txtCosto.BackColor = System.Drawing.Color.DarkGray
        Me.txtCosto.Bloqueado = False
        Me.txtCosto.ButtonVisible = False
        Me.txtCosto.Fecha = New Date(CType(0, Long))
        Me.txtCosto.Hora = Nothing
        Me.txtCosto.Location = New System.Drawing.Point(204, 375)
        Me.txtCosto.MaxCaracteres = 0
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Oracion = True
        Me.txtCosto.Password = False
        Me.txtCosto.PoderEscribir = True
        Me.txtCosto.Rojo = False
        Me.txtCosto.Size = New System.Drawing.Size(102, 20)
        Me.txtCosto.TabIndex = 99
        Me.txtCosto.Texto = ""
        Me.txtCosto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCosto.Valor = 0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 349)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(173, 13)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Nombre de la columna de CODIGO"
        '
        'txtCantidad
        '
        Me.txtCantidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad.Azul = False
        Me.txtCantidad.BackColor = System.Drawing.Color.DarkGray
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(204, 323)
        Me.txtCantidad.MaxCaracteres = 0
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = True
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Rojo = False
        Me.txtCantidad.Size = New System.Drawing.Size(102, 20)
        Me.txtCantidad.TabIndex = 96
        Me.txtCantidad.Texto = ""
        Me.txtCantidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCantidad.Valor = 0R
        '
        'btnValidar
        '
        Me.btnValidar.Image = Global.clsProcesosAlmacen.My.Resources.Resources.import
        Me.btnValidar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnValidar.Location = New System.Drawing.Point(293, 69)
        Me.btnValidar.Name = "btnValidar"
        Me.btnValidar.Size = New System.Drawing.Size(69, 23)
        Me.btnValidar.TabIndex = 101
        Me.btnValidar.Text = "Prevista"
        Me.btnValidar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnValidar.UseVisualStyleBackColor = True
        '
        'optColCosto
        '
        Me.optColCosto.AutoSize = True
        Me.optColCosto.Checked = True
        Me.optColCosto.Location = New System.Drawing.Point(15, 377)
        Me.optColCosto.Name = "optColCosto"
        Me.optColCosto.Size = New System.Drawing.Size(186, 17)
        Me.optColCosto.TabIndex = 102
        Me.optColCosto.TabStop = True
        Me.optColCosto.Text = "Nombre de la columna de COSTO"
        Me.optColCosto.UseVisualStyleBackColor = True
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.Color.DarkGray
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(204, 349)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = True
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(102, 20)
        Me.txtCodigo.TabIndex = 98
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCodigo.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 323)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 13)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "Nombre de la columna de CANTIDAD"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 13)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Ruta del archivo de Microsoft Excel"
        '
        'TxtRutaDelArchivo
        '
        Me.TxtRutaDelArchivo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.TxtRutaDelArchivo.Azul = False
        Me.TxtRutaDelArchivo.BackColor = System.Drawing.SystemColors.Control
        Me.TxtRutaDelArchivo.Bloqueado = False
        Me.TxtRutaDelArchivo.ButtonVisible = False
        Me.TxtRutaDelArchivo.Fecha = New Date(CType(0, Long))
        Me.TxtRutaDelArchivo.Hora = Nothing
        Me.TxtRutaDelArchivo.Location = New System.Drawing.Point(12, 28)
        Me.TxtRutaDelArchivo.MaxCaracteres = 0
        Me.TxtRutaDelArchivo.Name = "TxtRutaDelArchivo"
        Me.TxtRutaDelArchivo.Oracion = True
        Me.TxtRutaDelArchivo.Password = False
        Me.TxtRutaDelArchivo.PoderEscribir = True
        Me.TxtRutaDelArchivo.Rojo = False
        Me.TxtRutaDelArchivo.Size = New System.Drawing.Size(486, 20)
        Me.TxtRutaDelArchivo.TabIndex = 89
        Me.TxtRutaDelArchivo.Texto = ""
        Me.TxtRutaDelArchivo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.TxtRutaDelArchivo.Valor = 0R
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(-152, 125)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 88
        Me.Label30.Text = "Certificado"
        '
        'DlgSeleccionarArchivo
        '
        Me.DlgSeleccionarArchivo.FileName = "OpenFileDialog1"
        '
        'txtPestaña
        '
        Me.txtPestaña.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPestaña.Azul = False
        Me.txtPestaña.BackColor = System.Drawing.Color.DarkGray
        Me.txtPestaña.Bloqueado = False
        Me.txtPestaña.ButtonVisible = False
        Me.txtPestaña.Fecha = New Date(CType(0, Long))
        Me.txtPestaña.Hora = Nothing
        Me.txtPestaña.Location = New System.Drawing.Point(173, 69)
        Me.txtPestaña.MaxCaracteres = 0
        Me.txtPestaña.Name = "txtPestaña"
        Me.txtPestaña.Oracion = True
        Me.txtPestaña.Password = False
        Me.txtPestaña.PoderEscribir = True
        Me.txtPestaña.Rojo = False
        Me.txtPestaña.Size = New System.Drawing.Size(114, 20)
        Me.txtPestaña.TabIndex = 94
        Me.txtPestaña.Texto = ""
        Me.txtPestaña.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtPestaña.Valor = 0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 13)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "Nombre de la pestaña de datos"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(12, 98)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(507, 207)
        Me.Grid.TabIndex = 92
        '
        'btnRuta
        '
        Me.btnRuta.Location = New System.Drawing.Point(498, 28)
        Me.btnRuta.Name = "btnRuta"
        Me.btnRuta.Size = New System.Drawing.Size(21, 20)
        Me.btnRuta.TabIndex = 90
        Me.btnRuta.Text = "..."
        Me.btnRuta.UseVisualStyleBackColor = True
        '
        'lblCapturado
        '
        Me.lblCapturado.AutoSize = True
        Me.lblCapturado.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblCapturado.Location = New System.Drawing.Point(12, 398)
        Me.lblCapturado.Name = "lblCapturado"
        Me.lblCapturado.Size = New System.Drawing.Size(195, 13)
        Me.lblCapturado.TabIndex = 104
        Me.lblCapturado.Text = "El costo debe ir con impuestos incluidos"
        '
        'frmImportarExcel20
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 442)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCapturado)
        Me.Controls.Add(Me.optUltCosto)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.txtCosto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.btnValidar)
        Me.Controls.Add(Me.optColCosto)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtRutaDelArchivo)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtPestaña)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.btnRuta)
        Me.Name = "frmImportarExcel20"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importación desde Archivo de Microsof Excel 2.0"
        Me.Panel4.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optUltCosto As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtCosto As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As ClassLibrary1.UserControl1
    Friend WithEvents btnValidar As System.Windows.Forms.Button
    Friend WithEvents optColCosto As System.Windows.Forms.RadioButton
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtRutaDelArchivo As ClassLibrary1.UserControl1
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents DlgSeleccionarArchivo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtPestaña As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnRuta As System.Windows.Forms.Button
    Friend WithEvents lblCapturado As System.Windows.Forms.Label
End Class
