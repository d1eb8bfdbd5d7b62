<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmESAlmacen20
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmESAlmacen20))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkCosto = New System.Windows.Forms.CheckBox()
        Me.chkUltCtoES = New System.Windows.Forms.CheckBox()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.chkCtoPromES = New System.Windows.Forms.CheckBox()
        Me.picResta = New System.Windows.Forms.PictureBox()
        Me.picSuma = New System.Windows.Forms.PictureBox()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboBodega = New System.Windows.Forms.ComboBox()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.tmrLimpiar = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMensaje = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCodigo = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPrecio = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCantidad = New System.Windows.Forms.Timer(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblCancelado = New System.Windows.Forms.Label()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.txtPartidas = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtArticulos = New ClassLibrary1.UserControl1()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.lblAbierta = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtCosto = New ClassLibrary1.UserControl1()
        Me.txtCantidad = New ClassLibrary1.UserControl1()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.lblCosto = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Borde = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.tmrInicio = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.picResta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSuma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.chkCosto)
        Me.Panel1.Controls.Add(Me.chkUltCtoES)
        Me.Panel1.Controls.Add(Me.lblDocumento)
        Me.Panel1.Controls.Add(Me.chkCtoPromES)
        Me.Panel1.Controls.Add(Me.picResta)
        Me.Panel1.Controls.Add(Me.picSuma)
        Me.Panel1.Controls.Add(Me.btnExcel)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboBodega)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.txtFolio)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(980, 73)
        Me.Panel1.TabIndex = 173
        '
        'chkCosto
        '
        Me.chkCosto.AutoSize = True
        Me.chkCosto.Location = New System.Drawing.Point(610, 15)
        Me.chkCosto.Name = "chkCosto"
        Me.chkCosto.Size = New System.Drawing.Size(95, 17)
        Me.chkCosto.TabIndex = 6
        Me.chkCosto.TabStop = False
        Me.chkCosto.Text = "Capturar costo"
        Me.chkCosto.UseVisualStyleBackColor = True
        '
        'chkUltCtoES
        '
        Me.chkUltCtoES.AutoSize = True
        Me.chkUltCtoES.Enabled = False
        Me.chkUltCtoES.ForeColor = System.Drawing.Color.Red
        Me.chkUltCtoES.Location = New System.Drawing.Point(330, 42)
        Me.chkUltCtoES.Name = "chkUltCtoES"
        Me.chkUltCtoES.Size = New System.Drawing.Size(119, 17)
        Me.chkUltCtoES.TabIndex = 5
        Me.chkUltCtoES.Text = "Afecta Ultimo Costo"
        Me.chkUltCtoES.UseVisualStyleBackColor = True
        Me.chkUltCtoES.Visible = False
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.BackColor = System.Drawing.Color.Gray
        Me.lblDocumento.ForeColor = System.Drawing.Color.White
        Me.lblDocumento.Location = New System.Drawing.Point(191, 24)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(145, 13)
        Me.lblDocumento.TabIndex = 129
        Me.lblDocumento.Text = "DOCUMENTO CANCELADO"
        Me.lblDocumento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCtoPromES
        '
        Me.chkCtoPromES.AutoSize = True
        Me.chkCtoPromES.Enabled = False
        Me.chkCtoPromES.ForeColor = System.Drawing.Color.Red
        Me.chkCtoPromES.Location = New System.Drawing.Point(190, 42)
        Me.chkCtoPromES.Name = "chkCtoPromES"
        Me.chkCtoPromES.Size = New System.Drawing.Size(134, 17)
        Me.chkCtoPromES.TabIndex = 4
        Me.chkCtoPromES.Text = "Afecta Costo Promedio"
        Me.chkCtoPromES.UseVisualStyleBackColor = True
        Me.chkCtoPromES.Visible = False
        '
        'picResta
        '
        Me.picResta.Image = My.Resources.Resources.document_delete4
        Me.picResta.Location = New System.Drawing.Point(927, 4)
        Me.picResta.Name = "picResta"
        Me.picResta.Size = New System.Drawing.Size(32, 32)
        Me.picResta.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picResta.TabIndex = 127
        Me.picResta.TabStop = False
        Me.picResta.Visible = False
        '
        'picSuma
        '
        Me.picSuma.Image = My.Resources.Resources.document_add2
        Me.picSuma.Location = New System.Drawing.Point(927, 4)
        Me.picSuma.Name = "picSuma"
        Me.picSuma.Size = New System.Drawing.Size(32, 32)
        Me.picSuma.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSuma.TabIndex = 128
        Me.picSuma.TabStop = False
        Me.picSuma.Visible = False
        '
        'btnExcel
        '
        Me.btnExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExcel.Location = New System.Drawing.Point(920, 42)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(36, 25)
        Me.btnExcel.TabIndex = 11
        Me.btnExcel.TabStop = False
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(53, 12)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fecha"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Bodega"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(747, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Usuario"
        '
        'cboBodega
        '
        Me.cboBodega.FormattingEnabled = True
        Me.cboBodega.Location = New System.Drawing.Point(53, 38)
        Me.cboBodega.Name = "cboBodega"
        Me.cboBodega.Size = New System.Drawing.Size(90, 21)
        Me.cboBodega.TabIndex = 3
        Me.cboBodega.TabStop = False
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(796, 12)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(81, 20)
        Me.txtUsuario.TabIndex = 8
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.Azul = False
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(796, 38)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(50, 20)
        Me.txtFolio.TabIndex = 10
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFolio.Valor = 0R
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(761, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Folio"
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(786, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 28
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(883, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 29
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnExportar)
        Me.Panel2.Controls.Add(Me.btnImportar)
        Me.Panel2.Controls.Add(Me.btnCancelar)
        Me.Panel2.Controls.Add(Me.btnNuevo)
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 577)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(980, 24)
        Me.Panel2.TabIndex = 174
        '
        'btnExportar
        '
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExportar.Enabled = False
        Me.btnExportar.Image = My.Resources.Resources.export
        Me.btnExportar.Location = New System.Drawing.Point(32, 0)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(32, 24)
        Me.btnExportar.TabIndex = 88
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImportar.Enabled = False
        Me.btnImportar.Image = My.Resources.Resources.import
        Me.btnImportar.Location = New System.Drawing.Point(0, 0)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(32, 24)
        Me.btnImportar.TabIndex = 87
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = My.Resources.Resources._1366517953_cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(495, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 32
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(592, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 31
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources.print
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(689, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 30
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'tmrLimpiar
        '
        Me.tmrLimpiar.Interval = 50
        '
        'tmrMensaje
        '
        Me.tmrMensaje.Interval = 500
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel4.Controls.Add(Me.lblTotal)
        Me.Panel4.Controls.Add(Me.txtObservaciones)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.txtTotal)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 524)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(980, 53)
        Me.Panel4.TabIndex = 23
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(868, 11)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(31, 13)
        Me.lblTotal.TabIndex = 26
        Me.lblTotal.Text = "Total"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(10, 27)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(462, 20)
        Me.txtObservaciones.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Observaciones"
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = True
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(864, 27)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = False
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(92, 20)
        Me.txtTotal.TabIndex = 27
        Me.txtTotal.TabStop = False
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtTotal.Valor = 0R
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel5.Controls.Add(Me.lblCancelado)
        Me.Panel5.Controls.Add(Me.lblExistencia)
        Me.Panel5.Controls.Add(Me.txtPartidas)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.txtArticulos)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.lblMensaje)
        Me.Panel5.Controls.Add(Me.lblAbierta)
        Me.Panel5.Controls.Add(Me.lblDescripcion)
        Me.Panel5.Controls.Add(Me.txtCosto)
        Me.Panel5.Controls.Add(Me.txtCantidad)
        Me.Panel5.Controls.Add(Me.txtCodigo)
        Me.Panel5.Controls.Add(Me.lblCantidad)
        Me.Panel5.Controls.Add(Me.lblCosto)
        Me.Panel5.Controls.Add(Me.lblCodigo)
        Me.Panel5.Controls.Add(Me.ShapeContainer1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 439)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(980, 85)
        Me.Panel5.TabIndex = 182
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(633, 46)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 153
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.BackColor = System.Drawing.Color.Red
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblExistencia.Location = New System.Drawing.Point(9, 3)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(28, 24)
        Me.lblExistencia.TabIndex = 261
        Me.lblExistencia.Text = "   "
        '
        'txtPartidas
        '
        Me.txtPartidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPartidas.Azul = False
        Me.txtPartidas.BackColor = System.Drawing.Color.DarkGray
        Me.txtPartidas.Bloqueado = False
        Me.txtPartidas.ButtonVisible = False
        Me.txtPartidas.Enabled = False
        Me.txtPartidas.Fecha = New Date(CType(0, Long))
        Me.txtPartidas.Hora = Nothing
        Me.txtPartidas.Location = New System.Drawing.Point(920, 46)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Rojo = False
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 22
        Me.txtPartidas.TabStop = False
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtPartidas.Valor = 0R
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(872, 49)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "Partidas"
        '
        'txtArticulos
        '
        Me.txtArticulos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArticulos.Azul = False
        Me.txtArticulos.BackColor = System.Drawing.Color.DarkGray
        Me.txtArticulos.Bloqueado = False
        Me.txtArticulos.ButtonVisible = False
        Me.txtArticulos.Enabled = False
        Me.txtArticulos.Fecha = New Date(CType(0, Long))
        Me.txtArticulos.Hora = Nothing
        Me.txtArticulos.Location = New System.Drawing.Point(920, 21)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Rojo = False
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 20
        Me.txtArticulos.TabStop = False
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtArticulos.Valor = 0R
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(871, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Articulos"
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblMensaje.Location = New System.Drawing.Point(247, 6)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(143, 25)
        Me.lblMensaje.TabIndex = 128
        Me.lblMensaje.Text = "Nota Abierta"
        Me.lblMensaje.Visible = False
        '
        'lblAbierta
        '
        Me.lblAbierta.AutoSize = True
        Me.lblAbierta.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAbierta.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbierta.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblAbierta.Location = New System.Drawing.Point(396, 4)
        Me.lblAbierta.Name = "lblAbierta"
        Me.lblAbierta.Size = New System.Drawing.Size(143, 25)
        Me.lblAbierta.TabIndex = 127
        Me.lblAbierta.Text = "Nota Abierta"
        Me.lblAbierta.Visible = False
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(68, 3)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(28, 24)
        Me.lblDescripcion.TabIndex = 41
        Me.lblDescripcion.Text = "   "
        Me.lblDescripcion.Visible = False
        '
        'txtCosto
        '
        Me.txtCosto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCosto.Azul = False
        Me.txtCosto.BackColor = System.Drawing.SystemColors.Control
        Me.txtCosto.Bloqueado = False
        Me.txtCosto.ButtonVisible = True
        Me.txtCosto.Fecha = New Date(CType(0, Long))
        Me.txtCosto.Hora = Nothing
        Me.txtCosto.Location = New System.Drawing.Point(252, 55)
        Me.txtCosto.MaxCaracteres = 16
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Oracion = False
        Me.txtCosto.Password = False
        Me.txtCosto.PoderEscribir = True
        Me.txtCosto.Rojo = False
        Me.txtCosto.Size = New System.Drawing.Size(94, 20)
        Me.txtCosto.TabIndex = 18
        Me.txtCosto.Texto = Nothing
        Me.txtCosto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtCosto.Valor = 0R
        Me.txtCosto.Visible = False
        '
        'txtCantidad
        '
        Me.txtCantidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad.Azul = False
        Me.txtCantidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = True
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(147, 55)
        Me.txtCantidad.MaxCaracteres = 16
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Rojo = False
        Me.txtCantidad.Size = New System.Drawing.Size(76, 20)
        Me.txtCantidad.TabIndex = 16
        Me.txtCantidad.Texto = ""
        Me.txtCantidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtCantidad.Valor = 0R
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(15, 55)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigo.TabIndex = 14
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtCodigo.Valor = 0R
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(150, 37)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(49, 13)
        Me.lblCantidad.TabIndex = 15
        Me.lblCantidad.Text = "Cantidad"
        '
        'lblCosto
        '
        Me.lblCosto.AutoSize = True
        Me.lblCosto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCosto.Location = New System.Drawing.Point(254, 37)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Size = New System.Drawing.Size(34, 13)
        Me.lblCosto.TabIndex = 17
        Me.lblCosto.Text = "Costo"
        Me.lblCosto.Visible = False
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(16, 37)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 13
        Me.lblCodigo.Text = "Codigo"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Borde})
        Me.ShapeContainer1.Size = New System.Drawing.Size(980, 85)
        Me.ShapeContainer1.TabIndex = 266
        Me.ShapeContainer1.TabStop = False
        '
        'Borde
        '
        Me.Borde.BorderColor = System.Drawing.Color.Red
        Me.Borde.BorderWidth = 2
        Me.Borde.CornerRadius = 2
        Me.Borde.Location = New System.Drawing.Point(9, 34)
        Me.Borde.Name = "Borde"
        Me.Borde.Size = New System.Drawing.Size(125, 46)
        Me.Borde.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 73)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(36, 366)
        Me.Panel3.TabIndex = 183
        Me.Panel3.Visible = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(36, 73)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(944, 366)
        Me.Grid.TabIndex = 12
        '
        'tmrInicio
        '
        '
        'frmESAlmacen20
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 601)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmESAlmacen20"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documento de almacén"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picResta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSuma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents tmrLimpiar As System.Windows.Forms.Timer
    Friend WithEvents tmrMensaje As System.Windows.Forms.Timer
    Friend WithEvents tmrCodigo As System.Windows.Forms.Timer
    Friend WithEvents tmrPrecio As System.Windows.Forms.Timer
    Friend WithEvents tmrCantidad As System.Windows.Forms.Timer
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents lblExistencia As System.Windows.Forms.Label
    Friend WithEvents txtPartidas As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtArticulos As ClassLibrary1.UserControl1
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblAbierta As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtCosto As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents lblCosto As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkUltCtoES As System.Windows.Forms.CheckBox
    Friend WithEvents lblDocumento As System.Windows.Forms.Label
    Friend WithEvents chkCtoPromES As System.Windows.Forms.CheckBox
    Friend WithEvents picResta As System.Windows.Forms.PictureBox
    Friend WithEvents picSuma As System.Windows.Forms.PictureBox
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboBodega As System.Windows.Forms.ComboBox
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Borde As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents chkCosto As System.Windows.Forms.CheckBox
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents tmrInicio As System.Windows.Forms.Timer
End Class
