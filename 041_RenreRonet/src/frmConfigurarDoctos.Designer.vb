<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigurarDoctos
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
        Me.optCompras = New System.Windows.Forms.RadioButton()
        Me.optVentas = New System.Windows.Forms.RadioButton()
        Me.optAlmacen = New System.Windows.Forms.RadioButton()
        Me.cboFamilia = New System.Windows.Forms.ComboBox()
        Me.lblFamilia = New System.Windows.Forms.Label()
        Me.chkIVAMod = New System.Windows.Forms.CheckBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New ClassLibrary1.UserControl1()
        Me.chkAutorizacion = New System.Windows.Forms.CheckBox()
        Me.txtSerieVenta = New ClassLibrary1.UserControl1()
        Me.cboSerie = New System.Windows.Forms.ComboBox()
        Me.cboConceptoCxC = New System.Windows.Forms.ComboBox()
        Me.optAbonoVentas = New System.Windows.Forms.RadioButton()
        Me.optCargoVentas = New System.Windows.Forms.RadioButton()
        Me.cboPrecios = New System.Windows.Forms.ComboBox()
        Me.chkAfectaCxC = New System.Windows.Forms.CheckBox()
        Me.txtFolioVenta = New ClassLibrary1.UserControl1()
        Me.lblFolioventa = New System.Windows.Forms.Label()
        Me.lblSerieVenta = New System.Windows.Forms.Label()
        Me.fraInventario = New System.Windows.Forms.GroupBox()
        Me.optVentasResta = New System.Windows.Forms.RadioButton()
        Me.optVentasSuma = New System.Windows.Forms.RadioButton()
        Me.chkAfectaInveVenta = New System.Windows.Forms.CheckBox()
        Me.chkDesctoPartV = New System.Windows.Forms.CheckBox()
        Me.chkDesctoCabV = New System.Windows.Forms.CheckBox()
        Me.chkVendedorV = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkModificarPrecioPart = New System.Windows.Forms.CheckBox()
        Me.chkPrecios = New System.Windows.Forms.CheckBox()
        Me.chkCancelarV = New System.Windows.Forms.CheckBox()
        Me.chkIvaComp = New System.Windows.Forms.CheckBox()
        Me.cboConceptoCxP = New System.Windows.Forms.ComboBox()
        Me.txtFolioCompra = New ClassLibrary1.UserControl1()
        Me.optAbonoCompra = New System.Windows.Forms.RadioButton()
        Me.optCargoCompra = New System.Windows.Forms.RadioButton()
        Me.txtSerieCompra = New ClassLibrary1.UserControl1()
        Me.lblFolioCompra = New System.Windows.Forms.Label()
        Me.chkAfectaCxP = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkCompraUltCto = New System.Windows.Forms.CheckBox()
        Me.chkCompraCtoProm = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optComprasResta = New System.Windows.Forms.RadioButton()
        Me.optComprasSuma = New System.Windows.Forms.RadioButton()
        Me.chkAfectaInvCompra = New System.Windows.Forms.CheckBox()
        Me.chkDesctoPartComp = New System.Windows.Forms.CheckBox()
        Me.chkDesctoCabComp = New System.Windows.Forms.CheckBox()
        Me.chkCancelarCompra = New System.Windows.Forms.CheckBox()
        Me.txtFolioAlm = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkCtoPromES = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optAlmacenResta = New System.Windows.Forms.RadioButton()
        Me.optAlmacenSuma = New System.Windows.Forms.RadioButton()
        Me.chkAfectaInveAlmacen = New System.Windows.Forms.CheckBox()
        Me.chkCancelarES = New System.Windows.Forms.CheckBox()
        Me.chkUltCtoES = New System.Windows.Forms.CheckBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.HelpProvider2 = New System.Windows.Forms.HelpProvider()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtClave = New ClassLibrary1.UserControl1()
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.TabControl = New ExtControls.ExtendedTabControl()
        Me.tabVentas = New System.Windows.Forms.TabPage()
        Me.tabCompras = New System.Windows.Forms.TabPage()
        Me.tabAlmacen = New System.Windows.Forms.TabPage()
        Me.fraInventario.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabVentas.SuspendLayout()
        Me.tabCompras.SuspendLayout()
        Me.tabAlmacen.SuspendLayout()
        Me.SuspendLayout()
        '
        'optCompras
        '
        Me.optCompras.AutoSize = True
        Me.optCompras.Location = New System.Drawing.Point(16, 66)
        Me.optCompras.Name = "optCompras"
        Me.optCompras.Size = New System.Drawing.Size(66, 17)
        Me.optCompras.TabIndex = 2
        Me.optCompras.Text = "Compras"
        Me.optCompras.UseVisualStyleBackColor = True
        '
        'optVentas
        '
        Me.optVentas.AutoSize = True
        Me.optVentas.Checked = True
        Me.optVentas.Location = New System.Drawing.Point(16, 43)
        Me.optVentas.Name = "optVentas"
        Me.optVentas.Size = New System.Drawing.Size(58, 17)
        Me.optVentas.TabIndex = 1
        Me.optVentas.TabStop = True
        Me.optVentas.Text = "Ventas"
        Me.optVentas.UseVisualStyleBackColor = True
        '
        'optAlmacen
        '
        Me.optAlmacen.AutoSize = True
        Me.optAlmacen.Location = New System.Drawing.Point(16, 90)
        Me.optAlmacen.Name = "optAlmacen"
        Me.optAlmacen.Size = New System.Drawing.Size(66, 17)
        Me.optAlmacen.TabIndex = 3
        Me.optAlmacen.Text = "Almácen"
        Me.optAlmacen.UseVisualStyleBackColor = True
        '
        'cboFamilia
        '
        Me.cboFamilia.FormattingEnabled = True
        Me.cboFamilia.Location = New System.Drawing.Point(129, 43)
        Me.cboFamilia.Name = "cboFamilia"
        Me.cboFamilia.Size = New System.Drawing.Size(123, 21)
        Me.cboFamilia.TabIndex = 5
        '
        'lblFamilia
        '
        Me.lblFamilia.AutoSize = True
        Me.lblFamilia.Location = New System.Drawing.Point(129, 27)
        Me.lblFamilia.Name = "lblFamilia"
        Me.lblFamilia.Size = New System.Drawing.Size(71, 13)
        Me.lblFamilia.TabIndex = 4
        Me.lblFamilia.Text = "Familia Docto"
        '
        'chkIVAMod
        '
        Me.chkIVAMod.AutoSize = True
        Me.chkIVAMod.Location = New System.Drawing.Point(250, 208)
        Me.chkIVAMod.Name = "chkIVAMod"
        Me.chkIVAMod.Size = New System.Drawing.Size(100, 17)
        Me.chkIVAMod.TabIndex = 22
        Me.chkIVAMod.Text = "IVA Modificable"
        Me.chkIVAMod.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.ForeColor = System.Drawing.Color.Red
        Me.lblPassword.Location = New System.Drawing.Point(459, 146)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(34, 13)
        Me.lblPassword.TabIndex = 21
        Me.lblPassword.Text = "Clave"
        Me.lblPassword.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Control
        Me.txtPassword.ButtonVisible = False
        Me.txtPassword.Fecha = New Date(CType(0, Long))
        Me.txtPassword.Hora = Nothing
        Me.txtPassword.Location = New System.Drawing.Point(459, 162)
        Me.txtPassword.MaxCaracteres = 8
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Oracion = False
        Me.txtPassword.Password = False
        Me.txtPassword.Size = New System.Drawing.Size(91, 20)
        Me.txtPassword.TabIndex = 20
        Me.txtPassword.Texto = Nothing
        Me.txtPassword.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtPassword.Valor = 0.0R
        Me.txtPassword.Visible = False
        '
        'chkAutorizacion
        '
        Me.chkAutorizacion.AutoSize = True
        Me.chkAutorizacion.Location = New System.Drawing.Point(250, 162)
        Me.chkAutorizacion.Name = "chkAutorizacion"
        Me.chkAutorizacion.Size = New System.Drawing.Size(204, 17)
        Me.chkAutorizacion.TabIndex = 19
        Me.chkAutorizacion.Text = "Este documento requiere autorización"
        Me.chkAutorizacion.UseVisualStyleBackColor = True
        '
        'txtSerieVenta
        '
        Me.txtSerieVenta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerieVenta.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerieVenta.ButtonVisible = False
        Me.txtSerieVenta.Fecha = New Date(CType(0, Long))
        Me.txtSerieVenta.Hora = Nothing
        Me.txtSerieVenta.Location = New System.Drawing.Point(52, 22)
        Me.txtSerieVenta.MaxCaracteres = 16
        Me.txtSerieVenta.Name = "txtSerieVenta"
        Me.txtSerieVenta.Oracion = False
        Me.txtSerieVenta.Password = False
        Me.txtSerieVenta.Size = New System.Drawing.Size(57, 20)
        Me.txtSerieVenta.TabIndex = 18
        Me.txtSerieVenta.Texto = Nothing
        Me.txtSerieVenta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtSerieVenta.Valor = 0.0R
        '
        'cboSerie
        '
        Me.cboSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSerie.FormattingEnabled = True
        Me.cboSerie.Location = New System.Drawing.Point(53, 22)
        Me.cboSerie.Name = "cboSerie"
        Me.cboSerie.Size = New System.Drawing.Size(63, 21)
        Me.cboSerie.TabIndex = 17
        '
        'cboConceptoCxC
        '
        Me.cboConceptoCxC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConceptoCxC.FormattingEnabled = True
        Me.cboConceptoCxC.Location = New System.Drawing.Point(253, 255)
        Me.cboConceptoCxC.Name = "cboConceptoCxC"
        Me.cboConceptoCxC.Size = New System.Drawing.Size(121, 21)
        Me.cboConceptoCxC.TabIndex = 15
        Me.cboConceptoCxC.Visible = False
        '
        'optAbonoVentas
        '
        Me.optAbonoVentas.AutoSize = True
        Me.optAbonoVentas.Location = New System.Drawing.Point(177, 258)
        Me.optAbonoVentas.Name = "optAbonoVentas"
        Me.optAbonoVentas.Size = New System.Drawing.Size(56, 17)
        Me.optAbonoVentas.TabIndex = 13
        Me.optAbonoVentas.Text = "Abono"
        Me.optAbonoVentas.UseVisualStyleBackColor = True
        Me.optAbonoVentas.Visible = False
        '
        'optCargoVentas
        '
        Me.optCargoVentas.AutoSize = True
        Me.optCargoVentas.Location = New System.Drawing.Point(117, 258)
        Me.optCargoVentas.Name = "optCargoVentas"
        Me.optCargoVentas.Size = New System.Drawing.Size(53, 17)
        Me.optCargoVentas.TabIndex = 14
        Me.optCargoVentas.Text = "Cargo"
        Me.optCargoVentas.UseVisualStyleBackColor = True
        Me.optCargoVentas.Visible = False
        '
        'cboPrecios
        '
        Me.cboPrecios.FormattingEnabled = True
        Me.cboPrecios.Items.AddRange(New Object() {"Precio 1", "Precio 2", "Precio 3", "Precio 4", "Precio 5", "Precio 6", "Precio 7", "Precio 8"})
        Me.cboPrecios.Location = New System.Drawing.Point(392, 83)
        Me.cboPrecios.Name = "cboPrecios"
        Me.cboPrecios.Size = New System.Drawing.Size(97, 21)
        Me.cboPrecios.TabIndex = 12
        '
        'chkAfectaCxC
        '
        Me.chkAfectaCxC.AutoSize = True
        Me.chkAfectaCxC.Location = New System.Drawing.Point(15, 259)
        Me.chkAfectaCxC.Name = "chkAfectaCxC"
        Me.chkAfectaCxC.Size = New System.Drawing.Size(79, 17)
        Me.chkAfectaCxC.TabIndex = 11
        Me.chkAfectaCxC.Text = "Afecta CxC"
        Me.chkAfectaCxC.UseVisualStyleBackColor = True
        '
        'txtFolioVenta
        '
        Me.txtFolioVenta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioVenta.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioVenta.ButtonVisible = False
        Me.txtFolioVenta.Fecha = New Date(CType(0, Long))
        Me.txtFolioVenta.Hora = Nothing
        Me.txtFolioVenta.Location = New System.Drawing.Point(196, 24)
        Me.txtFolioVenta.MaxCaracteres = 16
        Me.txtFolioVenta.Name = "txtFolioVenta"
        Me.txtFolioVenta.Oracion = False
        Me.txtFolioVenta.Password = False
        Me.txtFolioVenta.Size = New System.Drawing.Size(46, 20)
        Me.txtFolioVenta.TabIndex = 8
        Me.txtFolioVenta.Texto = Nothing
        Me.txtFolioVenta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtFolioVenta.Valor = 0.0R
        '
        'lblFolioventa
        '
        Me.lblFolioventa.AutoSize = True
        Me.lblFolioventa.Location = New System.Drawing.Point(144, 27)
        Me.lblFolioventa.Name = "lblFolioventa"
        Me.lblFolioventa.Size = New System.Drawing.Size(48, 13)
        Me.lblFolioventa.TabIndex = 10
        Me.lblFolioventa.Text = "Prioridad"
        Me.lblFolioventa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSerieVenta
        '
        Me.lblSerieVenta.AutoSize = True
        Me.lblSerieVenta.Location = New System.Drawing.Point(15, 24)
        Me.lblSerieVenta.Name = "lblSerieVenta"
        Me.lblSerieVenta.Size = New System.Drawing.Size(31, 13)
        Me.lblSerieVenta.TabIndex = 10
        Me.lblSerieVenta.Text = "Serie"
        '
        'fraInventario
        '
        Me.fraInventario.Controls.Add(Me.optVentasResta)
        Me.fraInventario.Controls.Add(Me.optVentasSuma)
        Me.fraInventario.Controls.Add(Me.chkAfectaInveVenta)
        Me.fraInventario.Location = New System.Drawing.Point(15, 162)
        Me.fraInventario.Name = "fraInventario"
        Me.fraInventario.Size = New System.Drawing.Size(146, 75)
        Me.fraInventario.TabIndex = 9
        Me.fraInventario.TabStop = False
        Me.fraInventario.Text = "                                  "
        '
        'optVentasResta
        '
        Me.optVentasResta.AutoSize = True
        Me.optVentasResta.Location = New System.Drawing.Point(9, 46)
        Me.optVentasResta.Name = "optVentasResta"
        Me.optVentasResta.Size = New System.Drawing.Size(53, 17)
        Me.optVentasResta.TabIndex = 10
        Me.optVentasResta.Text = "Resta"
        Me.optVentasResta.UseVisualStyleBackColor = True
        '
        'optVentasSuma
        '
        Me.optVentasSuma.AutoSize = True
        Me.optVentasSuma.Location = New System.Drawing.Point(9, 23)
        Me.optVentasSuma.Name = "optVentasSuma"
        Me.optVentasSuma.Size = New System.Drawing.Size(52, 17)
        Me.optVentasSuma.TabIndex = 9
        Me.optVentasSuma.Text = "Suma"
        Me.optVentasSuma.UseVisualStyleBackColor = True
        '
        'chkAfectaInveVenta
        '
        Me.chkAfectaInveVenta.AutoSize = True
        Me.chkAfectaInveVenta.Enabled = False
        Me.chkAfectaInveVenta.Location = New System.Drawing.Point(9, 0)
        Me.chkAfectaInveVenta.Name = "chkAfectaInveVenta"
        Me.chkAfectaInveVenta.Size = New System.Drawing.Size(107, 17)
        Me.chkAfectaInveVenta.TabIndex = 8
        Me.chkAfectaInveVenta.Text = "Afecta Inventario"
        Me.chkAfectaInveVenta.UseVisualStyleBackColor = True
        '
        'chkDesctoPartV
        '
        Me.chkDesctoPartV.AutoSize = True
        Me.chkDesctoPartV.Location = New System.Drawing.Point(15, 125)
        Me.chkDesctoPartV.Name = "chkDesctoPartV"
        Me.chkDesctoPartV.Size = New System.Drawing.Size(159, 17)
        Me.chkDesctoPartV.TabIndex = 1
        Me.chkDesctoPartV.Text = "Capturar Descto en Partidas"
        Me.chkDesctoPartV.UseVisualStyleBackColor = True
        '
        'chkDesctoCabV
        '
        Me.chkDesctoCabV.AutoSize = True
        Me.chkDesctoCabV.Location = New System.Drawing.Point(15, 102)
        Me.chkDesctoCabV.Name = "chkDesctoCabV"
        Me.chkDesctoCabV.Size = New System.Drawing.Size(157, 17)
        Me.chkDesctoCabV.TabIndex = 1
        Me.chkDesctoCabV.Text = "Capturar Descto en Cabeza"
        Me.chkDesctoCabV.UseVisualStyleBackColor = True
        '
        'chkVendedorV
        '
        Me.chkVendedorV.AutoSize = True
        Me.chkVendedorV.Location = New System.Drawing.Point(15, 79)
        Me.chkVendedorV.Name = "chkVendedorV"
        Me.chkVendedorV.Size = New System.Drawing.Size(115, 17)
        Me.chkVendedorV.TabIndex = 1
        Me.chkVendedorV.Text = "Capturar Vendedor"
        Me.chkVendedorV.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(250, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Vender con lista de precios"
        '
        'chkModificarPrecioPart
        '
        Me.chkModificarPrecioPart.AutoSize = True
        Me.chkModificarPrecioPart.Location = New System.Drawing.Point(250, 125)
        Me.chkModificarPrecioPart.Name = "chkModificarPrecioPart"
        Me.chkModificarPrecioPart.Size = New System.Drawing.Size(156, 17)
        Me.chkModificarPrecioPart.TabIndex = 1
        Me.chkModificarPrecioPart.Text = "Modificar precio en partidas"
        Me.chkModificarPrecioPart.UseVisualStyleBackColor = True
        '
        'chkPrecios
        '
        Me.chkPrecios.AutoSize = True
        Me.chkPrecios.Location = New System.Drawing.Point(250, 53)
        Me.chkPrecios.Name = "chkPrecios"
        Me.chkPrecios.Size = New System.Drawing.Size(184, 17)
        Me.chkPrecios.TabIndex = 1
        Me.chkPrecios.Text = "Poder seleccionar lista de precios"
        Me.chkPrecios.UseVisualStyleBackColor = True
        '
        'chkCancelarV
        '
        Me.chkCancelarV.AutoSize = True
        Me.chkCancelarV.Location = New System.Drawing.Point(15, 56)
        Me.chkCancelarV.Name = "chkCancelarV"
        Me.chkCancelarV.Size = New System.Drawing.Size(116, 17)
        Me.chkCancelarV.TabIndex = 1
        Me.chkCancelarV.Text = "Se puede cancelar"
        Me.chkCancelarV.UseVisualStyleBackColor = True
        '
        'chkIvaComp
        '
        Me.chkIvaComp.AutoSize = True
        Me.chkIvaComp.Location = New System.Drawing.Point(220, 94)
        Me.chkIvaComp.Name = "chkIvaComp"
        Me.chkIvaComp.Size = New System.Drawing.Size(100, 17)
        Me.chkIvaComp.TabIndex = 26
        Me.chkIvaComp.Text = "IVA Modificable"
        Me.chkIvaComp.UseVisualStyleBackColor = True
        '
        'cboConceptoCxP
        '
        Me.cboConceptoCxP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConceptoCxP.FormattingEnabled = True
        Me.cboConceptoCxP.Location = New System.Drawing.Point(243, 225)
        Me.cboConceptoCxP.Name = "cboConceptoCxP"
        Me.cboConceptoCxP.Size = New System.Drawing.Size(121, 21)
        Me.cboConceptoCxP.TabIndex = 25
        Me.cboConceptoCxP.Visible = False
        '
        'txtFolioCompra
        '
        Me.txtFolioCompra.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioCompra.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioCompra.ButtonVisible = False
        Me.txtFolioCompra.Fecha = New Date(CType(0, Long))
        Me.txtFolioCompra.Hora = Nothing
        Me.txtFolioCompra.Location = New System.Drawing.Point(166, 16)
        Me.txtFolioCompra.MaxCaracteres = 16
        Me.txtFolioCompra.Name = "txtFolioCompra"
        Me.txtFolioCompra.Oracion = False
        Me.txtFolioCompra.Password = False
        Me.txtFolioCompra.Size = New System.Drawing.Size(57, 20)
        Me.txtFolioCompra.TabIndex = 24
        Me.txtFolioCompra.Texto = Nothing
        Me.txtFolioCompra.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtFolioCompra.Valor = 0.0R
        '
        'optAbonoCompra
        '
        Me.optAbonoCompra.AutoSize = True
        Me.optAbonoCompra.Location = New System.Drawing.Point(166, 228)
        Me.optAbonoCompra.Name = "optAbonoCompra"
        Me.optAbonoCompra.Size = New System.Drawing.Size(56, 17)
        Me.optAbonoCompra.TabIndex = 9
        Me.optAbonoCompra.Text = "Abono"
        Me.optAbonoCompra.UseVisualStyleBackColor = True
        Me.optAbonoCompra.Visible = False
        '
        'optCargoCompra
        '
        Me.optCargoCompra.AutoSize = True
        Me.optCargoCompra.Location = New System.Drawing.Point(106, 228)
        Me.optCargoCompra.Name = "optCargoCompra"
        Me.optCargoCompra.Size = New System.Drawing.Size(53, 17)
        Me.optCargoCompra.TabIndex = 9
        Me.optCargoCompra.Text = "Cargo"
        Me.optCargoCompra.UseVisualStyleBackColor = True
        Me.optCargoCompra.Visible = False
        '
        'txtSerieCompra
        '
        Me.txtSerieCompra.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerieCompra.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerieCompra.ButtonVisible = False
        Me.txtSerieCompra.Fecha = New Date(CType(0, Long))
        Me.txtSerieCompra.Hora = Nothing
        Me.txtSerieCompra.Location = New System.Drawing.Point(55, 16)
        Me.txtSerieCompra.MaxCaracteres = 16
        Me.txtSerieCompra.Name = "txtSerieCompra"
        Me.txtSerieCompra.Oracion = False
        Me.txtSerieCompra.Password = False
        Me.txtSerieCompra.Size = New System.Drawing.Size(57, 20)
        Me.txtSerieCompra.TabIndex = 24
        Me.txtSerieCompra.Texto = Nothing
        Me.txtSerieCompra.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtSerieCompra.Valor = 0.0R
        '
        'lblFolioCompra
        '
        Me.lblFolioCompra.AutoSize = True
        Me.lblFolioCompra.Location = New System.Drawing.Point(129, 16)
        Me.lblFolioCompra.Name = "lblFolioCompra"
        Me.lblFolioCompra.Size = New System.Drawing.Size(29, 13)
        Me.lblFolioCompra.TabIndex = 22
        Me.lblFolioCompra.Text = "Folio"
        '
        'chkAfectaCxP
        '
        Me.chkAfectaCxP.AutoSize = True
        Me.chkAfectaCxP.Location = New System.Drawing.Point(18, 229)
        Me.chkAfectaCxP.Name = "chkAfectaCxP"
        Me.chkAfectaCxP.Size = New System.Drawing.Size(79, 17)
        Me.chkAfectaCxP.TabIndex = 23
        Me.chkAfectaCxP.Text = "Afecta CxP"
        Me.chkAfectaCxP.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Serie"
        '
        'chkCompraUltCto
        '
        Me.chkCompraUltCto.AutoSize = True
        Me.chkCompraUltCto.Location = New System.Drawing.Point(220, 165)
        Me.chkCompraUltCto.Name = "chkCompraUltCto"
        Me.chkCompraUltCto.Size = New System.Drawing.Size(122, 17)
        Me.chkCompraUltCto.TabIndex = 15
        Me.chkCompraUltCto.Text = "Afectar Ultimo Costo"
        Me.chkCompraUltCto.UseVisualStyleBackColor = True
        '
        'chkCompraCtoProm
        '
        Me.chkCompraCtoProm.AutoSize = True
        Me.chkCompraCtoProm.Location = New System.Drawing.Point(220, 142)
        Me.chkCompraCtoProm.Name = "chkCompraCtoProm"
        Me.chkCompraCtoProm.Size = New System.Drawing.Size(137, 17)
        Me.chkCompraCtoProm.TabIndex = 15
        Me.chkCompraCtoProm.Text = "Afectar Costo Promedio"
        Me.chkCompraCtoProm.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optComprasResta)
        Me.GroupBox2.Controls.Add(Me.optComprasSuma)
        Me.GroupBox2.Controls.Add(Me.chkAfectaInvCompra)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(179, 75)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "                                  "
        '
        'optComprasResta
        '
        Me.optComprasResta.AutoSize = True
        Me.optComprasResta.Enabled = False
        Me.optComprasResta.Location = New System.Drawing.Point(9, 46)
        Me.optComprasResta.Name = "optComprasResta"
        Me.optComprasResta.Size = New System.Drawing.Size(53, 17)
        Me.optComprasResta.TabIndex = 10
        Me.optComprasResta.Text = "Resta"
        Me.optComprasResta.UseVisualStyleBackColor = True
        '
        'optComprasSuma
        '
        Me.optComprasSuma.AutoSize = True
        Me.optComprasSuma.Enabled = False
        Me.optComprasSuma.Location = New System.Drawing.Point(9, 23)
        Me.optComprasSuma.Name = "optComprasSuma"
        Me.optComprasSuma.Size = New System.Drawing.Size(52, 17)
        Me.optComprasSuma.TabIndex = 9
        Me.optComprasSuma.Text = "Suma"
        Me.optComprasSuma.UseVisualStyleBackColor = True
        '
        'chkAfectaInvCompra
        '
        Me.chkAfectaInvCompra.AutoSize = True
        Me.chkAfectaInvCompra.Enabled = False
        Me.chkAfectaInvCompra.Location = New System.Drawing.Point(9, 0)
        Me.chkAfectaInvCompra.Name = "chkAfectaInvCompra"
        Me.chkAfectaInvCompra.Size = New System.Drawing.Size(107, 17)
        Me.chkAfectaInvCompra.TabIndex = 8
        Me.chkAfectaInvCompra.Text = "Afecta Inventario"
        Me.chkAfectaInvCompra.UseVisualStyleBackColor = True
        '
        'chkDesctoPartComp
        '
        Me.chkDesctoPartComp.AutoSize = True
        Me.chkDesctoPartComp.Location = New System.Drawing.Point(18, 94)
        Me.chkDesctoPartComp.Name = "chkDesctoPartComp"
        Me.chkDesctoPartComp.Size = New System.Drawing.Size(159, 17)
        Me.chkDesctoPartComp.TabIndex = 14
        Me.chkDesctoPartComp.Text = "Capturar Descto en Partidas"
        Me.chkDesctoPartComp.UseVisualStyleBackColor = True
        '
        'chkDesctoCabComp
        '
        Me.chkDesctoCabComp.AutoSize = True
        Me.chkDesctoCabComp.Location = New System.Drawing.Point(18, 71)
        Me.chkDesctoCabComp.Name = "chkDesctoCabComp"
        Me.chkDesctoCabComp.Size = New System.Drawing.Size(157, 17)
        Me.chkDesctoCabComp.TabIndex = 13
        Me.chkDesctoCabComp.Text = "Capturar Descto en Cabeza"
        Me.chkDesctoCabComp.UseVisualStyleBackColor = True
        '
        'chkCancelarCompra
        '
        Me.chkCancelarCompra.AutoSize = True
        Me.chkCancelarCompra.Location = New System.Drawing.Point(18, 48)
        Me.chkCancelarCompra.Name = "chkCancelarCompra"
        Me.chkCancelarCompra.Size = New System.Drawing.Size(116, 17)
        Me.chkCancelarCompra.TabIndex = 17
        Me.chkCancelarCompra.Text = "Se puede cancelar"
        Me.chkCancelarCompra.UseVisualStyleBackColor = True
        '
        'txtFolioAlm
        '
        Me.txtFolioAlm.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioAlm.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioAlm.ButtonVisible = False
        Me.txtFolioAlm.Fecha = New Date(CType(0, Long))
        Me.txtFolioAlm.Hora = Nothing
        Me.txtFolioAlm.Location = New System.Drawing.Point(267, 19)
        Me.txtFolioAlm.MaxCaracteres = 16
        Me.txtFolioAlm.Name = "txtFolioAlm"
        Me.txtFolioAlm.Oracion = False
        Me.txtFolioAlm.Password = False
        Me.txtFolioAlm.Size = New System.Drawing.Size(57, 20)
        Me.txtFolioAlm.TabIndex = 30
        Me.txtFolioAlm.Texto = Nothing
        Me.txtFolioAlm.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtFolioAlm.Valor = 0.0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(230, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Folio"
        '
        'chkCtoPromES
        '
        Me.chkCtoPromES.AutoSize = True
        Me.chkCtoPromES.Location = New System.Drawing.Point(29, 136)
        Me.chkCtoPromES.Name = "chkCtoPromES"
        Me.chkCtoPromES.Size = New System.Drawing.Size(137, 17)
        Me.chkCtoPromES.TabIndex = 27
        Me.chkCtoPromES.Text = "Afectar Costo Promedio"
        Me.chkCtoPromES.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optAlmacenResta)
        Me.GroupBox3.Controls.Add(Me.optAlmacenSuma)
        Me.GroupBox3.Controls.Add(Me.chkAfectaInveAlmacen)
        Me.GroupBox3.Location = New System.Drawing.Point(29, 42)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(179, 75)
        Me.GroupBox3.TabIndex = 29
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "                                  "
        '
        'optAlmacenResta
        '
        Me.optAlmacenResta.AutoSize = True
        Me.optAlmacenResta.Location = New System.Drawing.Point(9, 46)
        Me.optAlmacenResta.Name = "optAlmacenResta"
        Me.optAlmacenResta.Size = New System.Drawing.Size(53, 17)
        Me.optAlmacenResta.TabIndex = 10
        Me.optAlmacenResta.Text = "Resta"
        Me.optAlmacenResta.UseVisualStyleBackColor = True
        '
        'optAlmacenSuma
        '
        Me.optAlmacenSuma.AutoSize = True
        Me.optAlmacenSuma.Checked = True
        Me.optAlmacenSuma.Location = New System.Drawing.Point(9, 23)
        Me.optAlmacenSuma.Name = "optAlmacenSuma"
        Me.optAlmacenSuma.Size = New System.Drawing.Size(52, 17)
        Me.optAlmacenSuma.TabIndex = 9
        Me.optAlmacenSuma.TabStop = True
        Me.optAlmacenSuma.Text = "Suma"
        Me.optAlmacenSuma.UseVisualStyleBackColor = True
        '
        'chkAfectaInveAlmacen
        '
        Me.chkAfectaInveAlmacen.AutoSize = True
        Me.chkAfectaInveAlmacen.Location = New System.Drawing.Point(9, 0)
        Me.chkAfectaInveAlmacen.Name = "chkAfectaInveAlmacen"
        Me.chkAfectaInveAlmacen.Size = New System.Drawing.Size(107, 17)
        Me.chkAfectaInveAlmacen.TabIndex = 8
        Me.chkAfectaInveAlmacen.Text = "Afecta Inventario"
        Me.chkAfectaInveAlmacen.UseVisualStyleBackColor = True
        '
        'chkCancelarES
        '
        Me.chkCancelarES.AutoSize = True
        Me.chkCancelarES.Location = New System.Drawing.Point(29, 19)
        Me.chkCancelarES.Name = "chkCancelarES"
        Me.chkCancelarES.Size = New System.Drawing.Size(116, 17)
        Me.chkCancelarES.TabIndex = 28
        Me.chkCancelarES.Text = "Se puede cancelar"
        Me.chkCancelarES.UseVisualStyleBackColor = True
        '
        'chkUltCtoES
        '
        Me.chkUltCtoES.AutoSize = True
        Me.chkUltCtoES.Location = New System.Drawing.Point(29, 159)
        Me.chkUltCtoES.Name = "chkUltCtoES"
        Me.chkUltCtoES.Size = New System.Drawing.Size(122, 17)
        Me.chkUltCtoES.TabIndex = 26
        Me.chkUltCtoES.Text = "Afectar Ultimo Costo"
        Me.chkUltCtoES.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\WINDOWS\Help\notepad.chm"
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.Location = New System.Drawing.Point(447, 12)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(142, 17)
        Me.chkDefault.TabIndex = 5
        Me.chkDefault.Text = "Establecer como Default"
        Me.chkDefault.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Clave"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(163, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Descripción"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tipo Documento"
        '
        'txtClave
        '
        Me.txtClave.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClave.BackColor = System.Drawing.SystemColors.Control
        Me.txtClave.ButtonVisible = False
        Me.txtClave.Fecha = New Date(CType(0, Long))
        Me.txtClave.Hora = Nothing
        Me.txtClave.Location = New System.Drawing.Point(55, 128)
        Me.txtClave.MaxCaracteres = 10
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Oracion = False
        Me.txtClave.Password = False
        Me.txtClave.Size = New System.Drawing.Size(94, 20)
        Me.txtClave.TabIndex = 7
        Me.txtClave.Texto = ""
        Me.txtClave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtClave.Valor = 0.0R
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(232, 128)
        Me.txtDescripcion.MaxCaracteres = 50
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.Size = New System.Drawing.Size(357, 20)
        Me.txtDescripcion.TabIndex = 9
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerics
        Me.txtDescripcion.Valor = 0.0R
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 501)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(612, 24)
        Me.Panel1.TabIndex = 60
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(321, 0)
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
        Me.btnAceptar.Location = New System.Drawing.Point(418, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(515, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabVentas)
        Me.TabControl.Controls.Add(Me.tabCompras)
        Me.TabControl.Controls.Add(Me.tabAlmacen)
        Me.TabControl.Location = New System.Drawing.Point(18, 163)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(574, 319)
        Me.TabControl.TabIndex = 61
        '
        'tabVentas
        '
        Me.tabVentas.Controls.Add(Me.chkIVAMod)
        Me.tabVentas.Controls.Add(Me.txtSerieVenta)
        Me.tabVentas.Controls.Add(Me.lblPassword)
        Me.tabVentas.Controls.Add(Me.chkCancelarV)
        Me.tabVentas.Controls.Add(Me.txtPassword)
        Me.tabVentas.Controls.Add(Me.chkPrecios)
        Me.tabVentas.Controls.Add(Me.chkAutorizacion)
        Me.tabVentas.Controls.Add(Me.chkModificarPrecioPart)
        Me.tabVentas.Controls.Add(Me.Label4)
        Me.tabVentas.Controls.Add(Me.cboSerie)
        Me.tabVentas.Controls.Add(Me.chkVendedorV)
        Me.tabVentas.Controls.Add(Me.cboConceptoCxC)
        Me.tabVentas.Controls.Add(Me.chkDesctoCabV)
        Me.tabVentas.Controls.Add(Me.optAbonoVentas)
        Me.tabVentas.Controls.Add(Me.chkDesctoPartV)
        Me.tabVentas.Controls.Add(Me.optCargoVentas)
        Me.tabVentas.Controls.Add(Me.fraInventario)
        Me.tabVentas.Controls.Add(Me.cboPrecios)
        Me.tabVentas.Controls.Add(Me.lblSerieVenta)
        Me.tabVentas.Controls.Add(Me.chkAfectaCxC)
        Me.tabVentas.Controls.Add(Me.lblFolioventa)
        Me.tabVentas.Controls.Add(Me.txtFolioVenta)
        Me.tabVentas.Location = New System.Drawing.Point(4, 22)
        Me.tabVentas.Name = "tabVentas"
        Me.tabVentas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVentas.Size = New System.Drawing.Size(566, 293)
        Me.tabVentas.TabIndex = 0
        Me.tabVentas.Text = "Ventas"
        Me.tabVentas.UseVisualStyleBackColor = True
        '
        'tabCompras
        '
        Me.tabCompras.Controls.Add(Me.chkIvaComp)
        Me.tabCompras.Controls.Add(Me.txtSerieCompra)
        Me.tabCompras.Controls.Add(Me.cboConceptoCxP)
        Me.tabCompras.Controls.Add(Me.chkCancelarCompra)
        Me.tabCompras.Controls.Add(Me.txtFolioCompra)
        Me.tabCompras.Controls.Add(Me.chkDesctoCabComp)
        Me.tabCompras.Controls.Add(Me.optAbonoCompra)
        Me.tabCompras.Controls.Add(Me.chkDesctoPartComp)
        Me.tabCompras.Controls.Add(Me.optCargoCompra)
        Me.tabCompras.Controls.Add(Me.GroupBox2)
        Me.tabCompras.Controls.Add(Me.chkCompraCtoProm)
        Me.tabCompras.Controls.Add(Me.lblFolioCompra)
        Me.tabCompras.Controls.Add(Me.chkCompraUltCto)
        Me.tabCompras.Controls.Add(Me.chkAfectaCxP)
        Me.tabCompras.Controls.Add(Me.Label6)
        Me.tabCompras.Location = New System.Drawing.Point(4, 22)
        Me.tabCompras.Name = "tabCompras"
        Me.tabCompras.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCompras.Size = New System.Drawing.Size(566, 293)
        Me.tabCompras.TabIndex = 1
        Me.tabCompras.Text = "Compras"
        Me.tabCompras.UseVisualStyleBackColor = True
        '
        'tabAlmacen
        '
        Me.tabAlmacen.Controls.Add(Me.txtFolioAlm)
        Me.tabAlmacen.Controls.Add(Me.chkCancelarES)
        Me.tabAlmacen.Controls.Add(Me.Label8)
        Me.tabAlmacen.Controls.Add(Me.chkUltCtoES)
        Me.tabAlmacen.Controls.Add(Me.chkCtoPromES)
        Me.tabAlmacen.Controls.Add(Me.GroupBox3)
        Me.tabAlmacen.Location = New System.Drawing.Point(4, 22)
        Me.tabAlmacen.Name = "tabAlmacen"
        Me.tabAlmacen.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAlmacen.Size = New System.Drawing.Size(566, 293)
        Me.tabAlmacen.TabIndex = 2
        Me.tabAlmacen.Text = "Almácen"
        Me.tabAlmacen.UseVisualStyleBackColor = True
        '
        'frmConfigurarDoctos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblFamilia)
        Me.Controls.Add(Me.cboFamilia)
        Me.Controls.Add(Me.optAlmacen)
        Me.Controls.Add(Me.optVentas)
        Me.Controls.Add(Me.optCompras)
        Me.KeyPreview = True
        Me.Name = "frmConfigurarDoctos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de Documentos"
        Me.fraInventario.ResumeLayout(False)
        Me.fraInventario.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.tabVentas.ResumeLayout(False)
        Me.tabVentas.PerformLayout()
        Me.tabCompras.ResumeLayout(False)
        Me.tabCompras.PerformLayout()
        Me.tabAlmacen.ResumeLayout(False)
        Me.tabAlmacen.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optCompras As System.Windows.Forms.RadioButton
    Friend WithEvents optVentas As System.Windows.Forms.RadioButton
    Friend WithEvents optAlmacen As System.Windows.Forms.RadioButton
    Friend WithEvents cboFamilia As System.Windows.Forms.ComboBox
    Friend WithEvents lblFamilia As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents HelpProvider2 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkDesctoPartV As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesctoCabV As System.Windows.Forms.CheckBox
    Friend WithEvents chkVendedorV As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkModificarPrecioPart As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrecios As System.Windows.Forms.CheckBox
    Friend WithEvents chkCancelarV As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fraInventario As System.Windows.Forms.GroupBox
    Friend WithEvents optVentasResta As System.Windows.Forms.RadioButton
    Friend WithEvents optVentasSuma As System.Windows.Forms.RadioButton
    Friend WithEvents chkAfectaInveVenta As System.Windows.Forms.CheckBox
    Friend WithEvents lblSerieVenta As System.Windows.Forms.Label
    Friend WithEvents chkAfectaCxC As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfectaCxP As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkCompraUltCto As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompraCtoProm As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optComprasResta As System.Windows.Forms.RadioButton
    Friend WithEvents optComprasSuma As System.Windows.Forms.RadioButton
    Friend WithEvents chkAfectaInvCompra As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesctoPartComp As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesctoCabComp As System.Windows.Forms.CheckBox
    Friend WithEvents chkCancelarCompra As System.Windows.Forms.CheckBox
    Friend WithEvents chkCtoPromES As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optAlmacenResta As System.Windows.Forms.RadioButton
    Friend WithEvents optAlmacenSuma As System.Windows.Forms.RadioButton
    Friend WithEvents chkAfectaInveAlmacen As System.Windows.Forms.CheckBox
    Friend WithEvents chkCancelarES As System.Windows.Forms.CheckBox
    Friend WithEvents chkUltCtoES As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtClave As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents txtSerieCompra As ClassLibrary1.UserControl1
    Friend WithEvents cboPrecios As System.Windows.Forms.ComboBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtFolioCompra As ClassLibrary1.UserControl1
    Friend WithEvents lblFolioCompra As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFolioAlm As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents optAbonoCompra As System.Windows.Forms.RadioButton
    Friend WithEvents optCargoCompra As System.Windows.Forms.RadioButton
    Friend WithEvents optAbonoVentas As System.Windows.Forms.RadioButton
    Friend WithEvents optCargoVentas As System.Windows.Forms.RadioButton
    Friend WithEvents cboConceptoCxC As System.Windows.Forms.ComboBox
    Friend WithEvents cboSerie As System.Windows.Forms.ComboBox
    Friend WithEvents txtFolioVenta As ClassLibrary1.UserControl1
    Friend WithEvents lblFolioventa As System.Windows.Forms.Label
    Friend WithEvents txtSerieVenta As ClassLibrary1.UserControl1
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As ClassLibrary1.UserControl1
    Friend WithEvents chkAutorizacion As System.Windows.Forms.CheckBox
    Friend WithEvents cboConceptoCxP As System.Windows.Forms.ComboBox
    Friend WithEvents chkIVAMod As System.Windows.Forms.CheckBox
    Friend WithEvents chkIvaComp As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl As ExtControls.ExtendedTabControl
    Friend WithEvents tabVentas As System.Windows.Forms.TabPage
    Friend WithEvents tabCompras As System.Windows.Forms.TabPage
    Friend WithEvents tabAlmacen As System.Windows.Forms.TabPage
End Class
