<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresentaciones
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
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcion6 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt6 = New ClassLibrary1.UserControl1()
        Me.txtDescripcion5 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt5 = New ClassLibrary1.UserControl1()
        Me.txtDescripcion4 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt4 = New ClassLibrary1.UserControl1()
        Me.txtDescripcion3 = New ClassLibrary1.UserControl1()
        Me.txtMed6 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt3 = New ClassLibrary1.UserControl1()
        Me.txtMed5 = New ClassLibrary1.UserControl1()
        Me.txtDescripcion2 = New ClassLibrary1.UserControl1()
        Me.txtMed4 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt2 = New ClassLibrary1.UserControl1()
        Me.txtCantidad6 = New ClassLibrary1.UserControl1()
        Me.txtMed3 = New ClassLibrary1.UserControl1()
        Me.txtCantidad5 = New ClassLibrary1.UserControl1()
        Me.txtDescripcion1 = New ClassLibrary1.UserControl1()
        Me.txtCantidad4 = New ClassLibrary1.UserControl1()
        Me.txtMed2 = New ClassLibrary1.UserControl1()
        Me.txtCantidad3 = New ClassLibrary1.UserControl1()
        Me.txtCodigoAlt1 = New ClassLibrary1.UserControl1()
        Me.txtCantidad2 = New ClassLibrary1.UserControl1()
        Me.txtMed1 = New ClassLibrary1.UserControl1()
        Me.txtCantidad1 = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Enabled = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(83, 38)
        Me.txtDescripcion.MaxCaracteres = 60
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Size = New System.Drawing.Size(465, 20)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = False
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(83, 12)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigo.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Cant"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion6)
        Me.GroupBox1.Controls.Add(Me.txtCodigoAlt6)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion5)
        Me.GroupBox1.Controls.Add(Me.txtCodigoAlt5)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion4)
        Me.GroupBox1.Controls.Add(Me.txtCodigoAlt4)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion3)
        Me.GroupBox1.Controls.Add(Me.txtMed6)
        Me.GroupBox1.Controls.Add(Me.txtCodigoAlt3)
        Me.GroupBox1.Controls.Add(Me.txtMed5)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion2)
        Me.GroupBox1.Controls.Add(Me.txtMed4)
        Me.GroupBox1.Controls.Add(Me.txtCodigoAlt2)
        Me.GroupBox1.Controls.Add(Me.txtCantidad6)
        Me.GroupBox1.Controls.Add(Me.txtMed3)
        Me.GroupBox1.Controls.Add(Me.txtCantidad5)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion1)
        Me.GroupBox1.Controls.Add(Me.txtCantidad4)
        Me.GroupBox1.Controls.Add(Me.txtMed2)
        Me.GroupBox1.Controls.Add(Me.txtCantidad3)
        Me.GroupBox1.Controls.Add(Me.txtCodigoAlt1)
        Me.GroupBox1.Controls.Add(Me.txtCantidad2)
        Me.GroupBox1.Controls.Add(Me.txtMed1)
        Me.GroupBox1.Controls.Add(Me.txtCantidad1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 75)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(650, 198)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(342, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Descripción"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Código"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(175, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "U Med"
        '
        'txtDescripcion6
        '
        Me.txtDescripcion6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion6.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion6.Bloqueado = False
        Me.txtDescripcion6.ButtonVisible = False
        Me.txtDescripcion6.Enabled = False
        Me.txtDescripcion6.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion6.Hora = Nothing
        Me.txtDescripcion6.Location = New System.Drawing.Point(217, 171)
        Me.txtDescripcion6.MaxCaracteres = 16
        Me.txtDescripcion6.Name = "txtDescripcion6"
        Me.txtDescripcion6.Oracion = False
        Me.txtDescripcion6.Password = False
        Me.txtDescripcion6.PoderEscribir = True
        Me.txtDescripcion6.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion6.TabIndex = 32
        Me.txtDescripcion6.Texto = ""
        Me.txtDescripcion6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion6.Valor = 0.0R
        '
        'txtCodigoAlt6
        '
        Me.txtCodigoAlt6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt6.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt6.Bloqueado = False
        Me.txtCodigoAlt6.ButtonVisible = True
        Me.txtCodigoAlt6.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt6.Hora = Nothing
        Me.txtCodigoAlt6.Location = New System.Drawing.Point(38, 171)
        Me.txtCodigoAlt6.MaxCaracteres = 16
        Me.txtCodigoAlt6.Name = "txtCodigoAlt6"
        Me.txtCodigoAlt6.Oracion = False
        Me.txtCodigoAlt6.Password = False
        Me.txtCodigoAlt6.PoderEscribir = True
        Me.txtCodigoAlt6.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt6.TabIndex = 30
        Me.txtCodigoAlt6.Texto = ""
        Me.txtCodigoAlt6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigoAlt6.Valor = 0.0R
        '
        'txtDescripcion5
        '
        Me.txtDescripcion5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion5.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion5.Bloqueado = False
        Me.txtDescripcion5.ButtonVisible = False
        Me.txtDescripcion5.Enabled = False
        Me.txtDescripcion5.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion5.Hora = Nothing
        Me.txtDescripcion5.Location = New System.Drawing.Point(217, 145)
        Me.txtDescripcion5.MaxCaracteres = 16
        Me.txtDescripcion5.Name = "txtDescripcion5"
        Me.txtDescripcion5.Oracion = False
        Me.txtDescripcion5.Password = False
        Me.txtDescripcion5.PoderEscribir = True
        Me.txtDescripcion5.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion5.TabIndex = 28
        Me.txtDescripcion5.Texto = ""
        Me.txtDescripcion5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion5.Valor = 0.0R
        '
        'txtCodigoAlt5
        '
        Me.txtCodigoAlt5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt5.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt5.Bloqueado = False
        Me.txtCodigoAlt5.ButtonVisible = True
        Me.txtCodigoAlt5.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt5.Hora = Nothing
        Me.txtCodigoAlt5.Location = New System.Drawing.Point(38, 145)
        Me.txtCodigoAlt5.MaxCaracteres = 16
        Me.txtCodigoAlt5.Name = "txtCodigoAlt5"
        Me.txtCodigoAlt5.Oracion = False
        Me.txtCodigoAlt5.Password = False
        Me.txtCodigoAlt5.PoderEscribir = True
        Me.txtCodigoAlt5.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt5.TabIndex = 26
        Me.txtCodigoAlt5.Texto = ""
        Me.txtCodigoAlt5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigoAlt5.Valor = 0.0R
        '
        'txtDescripcion4
        '
        Me.txtDescripcion4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion4.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion4.Bloqueado = False
        Me.txtDescripcion4.ButtonVisible = False
        Me.txtDescripcion4.Enabled = False
        Me.txtDescripcion4.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion4.Hora = Nothing
        Me.txtDescripcion4.Location = New System.Drawing.Point(217, 119)
        Me.txtDescripcion4.MaxCaracteres = 16
        Me.txtDescripcion4.Name = "txtDescripcion4"
        Me.txtDescripcion4.Oracion = False
        Me.txtDescripcion4.Password = False
        Me.txtDescripcion4.PoderEscribir = True
        Me.txtDescripcion4.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion4.TabIndex = 24
        Me.txtDescripcion4.Texto = ""
        Me.txtDescripcion4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion4.Valor = 0.0R
        '
        'txtCodigoAlt4
        '
        Me.txtCodigoAlt4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt4.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt4.Bloqueado = False
        Me.txtCodigoAlt4.ButtonVisible = True
        Me.txtCodigoAlt4.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt4.Hora = Nothing
        Me.txtCodigoAlt4.Location = New System.Drawing.Point(38, 119)
        Me.txtCodigoAlt4.MaxCaracteres = 16
        Me.txtCodigoAlt4.Name = "txtCodigoAlt4"
        Me.txtCodigoAlt4.Oracion = False
        Me.txtCodigoAlt4.Password = False
        Me.txtCodigoAlt4.PoderEscribir = True
        Me.txtCodigoAlt4.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt4.TabIndex = 22
        Me.txtCodigoAlt4.Texto = ""
        Me.txtCodigoAlt4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigoAlt4.Valor = 0.0R
        '
        'txtDescripcion3
        '
        Me.txtDescripcion3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion3.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion3.Bloqueado = False
        Me.txtDescripcion3.ButtonVisible = False
        Me.txtDescripcion3.Enabled = False
        Me.txtDescripcion3.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion3.Hora = Nothing
        Me.txtDescripcion3.Location = New System.Drawing.Point(217, 93)
        Me.txtDescripcion3.MaxCaracteres = 16
        Me.txtDescripcion3.Name = "txtDescripcion3"
        Me.txtDescripcion3.Oracion = False
        Me.txtDescripcion3.Password = False
        Me.txtDescripcion3.PoderEscribir = True
        Me.txtDescripcion3.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion3.TabIndex = 20
        Me.txtDescripcion3.Texto = ""
        Me.txtDescripcion3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion3.Valor = 0.0R
        '
        'txtMed6
        '
        Me.txtMed6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed6.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed6.Bloqueado = False
        Me.txtMed6.ButtonVisible = False
        Me.txtMed6.Enabled = False
        Me.txtMed6.Fecha = New Date(CType(0, Long))
        Me.txtMed6.Hora = Nothing
        Me.txtMed6.Location = New System.Drawing.Point(178, 171)
        Me.txtMed6.MaxCaracteres = 16
        Me.txtMed6.Name = "txtMed6"
        Me.txtMed6.Oracion = False
        Me.txtMed6.Password = False
        Me.txtMed6.PoderEscribir = True
        Me.txtMed6.Size = New System.Drawing.Size(33, 20)
        Me.txtMed6.TabIndex = 31
        Me.txtMed6.Texto = ""
        Me.txtMed6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtMed6.Valor = 0.0R
        '
        'txtCodigoAlt3
        '
        Me.txtCodigoAlt3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt3.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt3.Bloqueado = False
        Me.txtCodigoAlt3.ButtonVisible = True
        Me.txtCodigoAlt3.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt3.Hora = Nothing
        Me.txtCodigoAlt3.Location = New System.Drawing.Point(38, 93)
        Me.txtCodigoAlt3.MaxCaracteres = 16
        Me.txtCodigoAlt3.Name = "txtCodigoAlt3"
        Me.txtCodigoAlt3.Oracion = False
        Me.txtCodigoAlt3.Password = False
        Me.txtCodigoAlt3.PoderEscribir = True
        Me.txtCodigoAlt3.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt3.TabIndex = 18
        Me.txtCodigoAlt3.Texto = ""
        Me.txtCodigoAlt3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigoAlt3.Valor = 0.0R
        '
        'txtMed5
        '
        Me.txtMed5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed5.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed5.Bloqueado = False
        Me.txtMed5.ButtonVisible = False
        Me.txtMed5.Enabled = False
        Me.txtMed5.Fecha = New Date(CType(0, Long))
        Me.txtMed5.Hora = Nothing
        Me.txtMed5.Location = New System.Drawing.Point(178, 145)
        Me.txtMed5.MaxCaracteres = 16
        Me.txtMed5.Name = "txtMed5"
        Me.txtMed5.Oracion = False
        Me.txtMed5.Password = False
        Me.txtMed5.PoderEscribir = True
        Me.txtMed5.Size = New System.Drawing.Size(33, 20)
        Me.txtMed5.TabIndex = 27
        Me.txtMed5.Texto = ""
        Me.txtMed5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtMed5.Valor = 0.0R
        '
        'txtDescripcion2
        '
        Me.txtDescripcion2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion2.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion2.Bloqueado = False
        Me.txtDescripcion2.ButtonVisible = False
        Me.txtDescripcion2.Enabled = False
        Me.txtDescripcion2.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion2.Hora = Nothing
        Me.txtDescripcion2.Location = New System.Drawing.Point(217, 67)
        Me.txtDescripcion2.MaxCaracteres = 16
        Me.txtDescripcion2.Name = "txtDescripcion2"
        Me.txtDescripcion2.Oracion = False
        Me.txtDescripcion2.Password = False
        Me.txtDescripcion2.PoderEscribir = True
        Me.txtDescripcion2.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion2.TabIndex = 16
        Me.txtDescripcion2.Texto = ""
        Me.txtDescripcion2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion2.Valor = 0.0R
        '
        'txtMed4
        '
        Me.txtMed4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed4.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed4.Bloqueado = False
        Me.txtMed4.ButtonVisible = False
        Me.txtMed4.Enabled = False
        Me.txtMed4.Fecha = New Date(CType(0, Long))
        Me.txtMed4.Hora = Nothing
        Me.txtMed4.Location = New System.Drawing.Point(178, 119)
        Me.txtMed4.MaxCaracteres = 16
        Me.txtMed4.Name = "txtMed4"
        Me.txtMed4.Oracion = False
        Me.txtMed4.Password = False
        Me.txtMed4.PoderEscribir = True
        Me.txtMed4.Size = New System.Drawing.Size(33, 20)
        Me.txtMed4.TabIndex = 23
        Me.txtMed4.Texto = ""
        Me.txtMed4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtMed4.Valor = 0.0R
        '
        'txtCodigoAlt2
        '
        Me.txtCodigoAlt2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt2.Bloqueado = False
        Me.txtCodigoAlt2.ButtonVisible = True
        Me.txtCodigoAlt2.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt2.Hora = Nothing
        Me.txtCodigoAlt2.Location = New System.Drawing.Point(38, 67)
        Me.txtCodigoAlt2.MaxCaracteres = 16
        Me.txtCodigoAlt2.Name = "txtCodigoAlt2"
        Me.txtCodigoAlt2.Oracion = False
        Me.txtCodigoAlt2.Password = False
        Me.txtCodigoAlt2.PoderEscribir = True
        Me.txtCodigoAlt2.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt2.TabIndex = 14
        Me.txtCodigoAlt2.Texto = ""
        Me.txtCodigoAlt2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigoAlt2.Valor = 0.0R
        '
        'txtCantidad6
        '
        Me.txtCantidad6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad6.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad6.Bloqueado = False
        Me.txtCantidad6.ButtonVisible = False
        Me.txtCantidad6.Fecha = New Date(CType(0, Long))
        Me.txtCantidad6.Hora = Nothing
        Me.txtCantidad6.Location = New System.Drawing.Point(6, 171)
        Me.txtCantidad6.MaxCaracteres = 16
        Me.txtCantidad6.Name = "txtCantidad6"
        Me.txtCantidad6.Oracion = False
        Me.txtCantidad6.Password = False
        Me.txtCantidad6.PoderEscribir = True
        Me.txtCantidad6.Size = New System.Drawing.Size(26, 20)
        Me.txtCantidad6.TabIndex = 29
        Me.txtCantidad6.Texto = ""
        Me.txtCantidad6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCantidad6.Valor = 0.0R
        '
        'txtMed3
        '
        Me.txtMed3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed3.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed3.Bloqueado = False
        Me.txtMed3.ButtonVisible = False
        Me.txtMed3.Enabled = False
        Me.txtMed3.Fecha = New Date(CType(0, Long))
        Me.txtMed3.Hora = Nothing
        Me.txtMed3.Location = New System.Drawing.Point(178, 93)
        Me.txtMed3.MaxCaracteres = 16
        Me.txtMed3.Name = "txtMed3"
        Me.txtMed3.Oracion = False
        Me.txtMed3.Password = False
        Me.txtMed3.PoderEscribir = True
        Me.txtMed3.Size = New System.Drawing.Size(33, 20)
        Me.txtMed3.TabIndex = 19
        Me.txtMed3.Texto = ""
        Me.txtMed3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtMed3.Valor = 0.0R
        '
        'txtCantidad5
        '
        Me.txtCantidad5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad5.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad5.Bloqueado = False
        Me.txtCantidad5.ButtonVisible = False
        Me.txtCantidad5.Fecha = New Date(CType(0, Long))
        Me.txtCantidad5.Hora = Nothing
        Me.txtCantidad5.Location = New System.Drawing.Point(6, 145)
        Me.txtCantidad5.MaxCaracteres = 16
        Me.txtCantidad5.Name = "txtCantidad5"
        Me.txtCantidad5.Oracion = False
        Me.txtCantidad5.Password = False
        Me.txtCantidad5.PoderEscribir = True
        Me.txtCantidad5.Size = New System.Drawing.Size(26, 20)
        Me.txtCantidad5.TabIndex = 25
        Me.txtCantidad5.Texto = ""
        Me.txtCantidad5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCantidad5.Valor = 0.0R
        '
        'txtDescripcion1
        '
        Me.txtDescripcion1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion1.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion1.Bloqueado = False
        Me.txtDescripcion1.ButtonVisible = False
        Me.txtDescripcion1.Enabled = False
        Me.txtDescripcion1.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion1.Hora = Nothing
        Me.txtDescripcion1.Location = New System.Drawing.Point(217, 41)
        Me.txtDescripcion1.MaxCaracteres = 16
        Me.txtDescripcion1.Name = "txtDescripcion1"
        Me.txtDescripcion1.Oracion = False
        Me.txtDescripcion1.Password = False
        Me.txtDescripcion1.PoderEscribir = True
        Me.txtDescripcion1.Size = New System.Drawing.Size(419, 20)
        Me.txtDescripcion1.TabIndex = 12
        Me.txtDescripcion1.Texto = ""
        Me.txtDescripcion1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDescripcion1.Valor = 0.0R
        '
        'txtCantidad4
        '
        Me.txtCantidad4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad4.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad4.Bloqueado = False
        Me.txtCantidad4.ButtonVisible = False
        Me.txtCantidad4.Fecha = New Date(CType(0, Long))
        Me.txtCantidad4.Hora = Nothing
        Me.txtCantidad4.Location = New System.Drawing.Point(6, 119)
        Me.txtCantidad4.MaxCaracteres = 16
        Me.txtCantidad4.Name = "txtCantidad4"
        Me.txtCantidad4.Oracion = False
        Me.txtCantidad4.Password = False
        Me.txtCantidad4.PoderEscribir = True
        Me.txtCantidad4.Size = New System.Drawing.Size(26, 20)
        Me.txtCantidad4.TabIndex = 21
        Me.txtCantidad4.Texto = ""
        Me.txtCantidad4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCantidad4.Valor = 0.0R
        '
        'txtMed2
        '
        Me.txtMed2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed2.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed2.Bloqueado = False
        Me.txtMed2.ButtonVisible = False
        Me.txtMed2.Enabled = False
        Me.txtMed2.Fecha = New Date(CType(0, Long))
        Me.txtMed2.Hora = Nothing
        Me.txtMed2.Location = New System.Drawing.Point(178, 67)
        Me.txtMed2.MaxCaracteres = 16
        Me.txtMed2.Name = "txtMed2"
        Me.txtMed2.Oracion = False
        Me.txtMed2.Password = False
        Me.txtMed2.PoderEscribir = True
        Me.txtMed2.Size = New System.Drawing.Size(33, 20)
        Me.txtMed2.TabIndex = 15
        Me.txtMed2.Texto = ""
        Me.txtMed2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtMed2.Valor = 0.0R
        '
        'txtCantidad3
        '
        Me.txtCantidad3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad3.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad3.Bloqueado = False
        Me.txtCantidad3.ButtonVisible = False
        Me.txtCantidad3.Fecha = New Date(CType(0, Long))
        Me.txtCantidad3.Hora = Nothing
        Me.txtCantidad3.Location = New System.Drawing.Point(6, 93)
        Me.txtCantidad3.MaxCaracteres = 16
        Me.txtCantidad3.Name = "txtCantidad3"
        Me.txtCantidad3.Oracion = False
        Me.txtCantidad3.Password = False
        Me.txtCantidad3.PoderEscribir = True
        Me.txtCantidad3.Size = New System.Drawing.Size(26, 20)
        Me.txtCantidad3.TabIndex = 17
        Me.txtCantidad3.Texto = ""
        Me.txtCantidad3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCantidad3.Valor = 0.0R
        '
        'txtCodigoAlt1
        '
        Me.txtCodigoAlt1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoAlt1.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoAlt1.Bloqueado = False
        Me.txtCodigoAlt1.ButtonVisible = True
        Me.txtCodigoAlt1.Fecha = New Date(CType(0, Long))
        Me.txtCodigoAlt1.Hora = Nothing
        Me.txtCodigoAlt1.Location = New System.Drawing.Point(38, 41)
        Me.txtCodigoAlt1.MaxCaracteres = 16
        Me.txtCodigoAlt1.Name = "txtCodigoAlt1"
        Me.txtCodigoAlt1.Oracion = False
        Me.txtCodigoAlt1.Password = False
        Me.txtCodigoAlt1.PoderEscribir = True
        Me.txtCodigoAlt1.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigoAlt1.TabIndex = 10
        Me.txtCodigoAlt1.Texto = ""
        Me.txtCodigoAlt1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCodigoAlt1.Valor = 0.0R
        '
        'txtCantidad2
        '
        Me.txtCantidad2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad2.Bloqueado = False
        Me.txtCantidad2.ButtonVisible = False
        Me.txtCantidad2.Fecha = New Date(CType(0, Long))
        Me.txtCantidad2.Hora = Nothing
        Me.txtCantidad2.Location = New System.Drawing.Point(6, 67)
        Me.txtCantidad2.MaxCaracteres = 16
        Me.txtCantidad2.Name = "txtCantidad2"
        Me.txtCantidad2.Oracion = False
        Me.txtCantidad2.Password = False
        Me.txtCantidad2.PoderEscribir = True
        Me.txtCantidad2.Size = New System.Drawing.Size(26, 20)
        Me.txtCantidad2.TabIndex = 13
        Me.txtCantidad2.Texto = ""
        Me.txtCantidad2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCantidad2.Valor = 0.0R
        '
        'txtMed1
        '
        Me.txtMed1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMed1.BackColor = System.Drawing.SystemColors.Control
        Me.txtMed1.Bloqueado = False
        Me.txtMed1.ButtonVisible = False
        Me.txtMed1.Enabled = False
        Me.txtMed1.Fecha = New Date(CType(0, Long))
        Me.txtMed1.Hora = Nothing
        Me.txtMed1.Location = New System.Drawing.Point(178, 41)
        Me.txtMed1.MaxCaracteres = 16
        Me.txtMed1.Name = "txtMed1"
        Me.txtMed1.Oracion = False
        Me.txtMed1.Password = False
        Me.txtMed1.PoderEscribir = True
        Me.txtMed1.Size = New System.Drawing.Size(33, 20)
        Me.txtMed1.TabIndex = 11
        Me.txtMed1.Texto = ""
        Me.txtMed1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtMed1.Valor = 0.0R
        '
        'txtCantidad1
        '
        Me.txtCantidad1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad1.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad1.Bloqueado = False
        Me.txtCantidad1.ButtonVisible = False
        Me.txtCantidad1.Fecha = New Date(CType(0, Long))
        Me.txtCantidad1.Hora = Nothing
        Me.txtCantidad1.Location = New System.Drawing.Point(6, 41)
        Me.txtCantidad1.MaxCaracteres = 16
        Me.txtCantidad1.Name = "txtCantidad1"
        Me.txtCantidad1.Oracion = False
        Me.txtCantidad1.Password = False
        Me.txtCantidad1.PoderEscribir = True
        Me.txtCantidad1.Size = New System.Drawing.Size(26, 20)
        Me.txtCantidad1.TabIndex = 9
        Me.txtCantidad1.Texto = ""
        Me.txtCantidad1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtCantidad1.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 293)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(674, 24)
        Me.Panel1.TabIndex = 66
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 72
        Me.btnAyuda.TabStop = False
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(383, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 55
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(480, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(577, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmPresentaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 317)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmPresentaciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Presentaciones"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion1 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt1 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed1 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad1 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion6 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt6 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion5 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt5 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion4 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt4 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion3 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed6 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt3 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed5 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion2 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed4 As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigoAlt2 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad6 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed3 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad5 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad4 As ClassLibrary1.UserControl1
    Friend WithEvents txtMed2 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad3 As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad2 As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
