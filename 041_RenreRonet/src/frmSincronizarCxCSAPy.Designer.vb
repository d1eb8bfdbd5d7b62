<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizarCxCSAPy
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
        Me.radDetalles = New System.Windows.Forms.RadioButton
        Me.radCabezas = New System.Windows.Forms.RadioButton
        Me.chkSolo1 = New System.Windows.Forms.CheckBox
        Me.txtCuantos = New ClassLibrary1.UserControl1
        Me.txtMostrar = New ClassLibrary1.UserControl1
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblHoraFInal = New System.Windows.Forms.Label
        Me.lblHoraInicial = New System.Windows.Forms.Label
        Me.lblPag = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPaginas = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtRegs = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnProcesaAutorizadas = New System.Windows.Forms.Button
        Me.grid = New System.Windows.Forms.DataGridView
        Me.txtSucursal = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnAutorizadas = New System.Windows.Forms.Button
        Me.btnEnviarAbonos = New System.Windows.Forms.Button
        Me.txtEmpresa = New System.Windows.Forms.TextBox
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.btnMostrarAbonos = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.pBar = New System.Windows.Forms.ProgressBar
        Me.chkUCompra = New System.Windows.Forms.CheckBox
        Me.btnProcesar2 = New System.Windows.Forms.Button
        Me.btnDesmarcarCxC = New System.Windows.Forms.Button
        Me.btnEliminarID = New System.Windows.Forms.Button
        Me.btnExportar = New System.Windows.Forms.Button
        Me.btnProcesar = New System.Windows.Forms.Button
        Me.btnObtener = New System.Windows.Forms.Button
        Me.btnEnviar = New System.Windows.Forms.Button
        Me.btnMostrarCxC = New System.Windows.Forms.Button
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'radDetalles
        '
        Me.radDetalles.AutoSize = True
        Me.radDetalles.Location = New System.Drawing.Point(685, 296)
        Me.radDetalles.Name = "radDetalles"
        Me.radDetalles.Size = New System.Drawing.Size(63, 17)
        Me.radDetalles.TabIndex = 197
        Me.radDetalles.Text = "Detalles"
        Me.radDetalles.UseVisualStyleBackColor = True
        Me.radDetalles.Visible = False
        '
        'radCabezas
        '
        Me.radCabezas.AutoSize = True
        Me.radCabezas.Checked = True
        Me.radCabezas.Location = New System.Drawing.Point(685, 273)
        Me.radCabezas.Name = "radCabezas"
        Me.radCabezas.Size = New System.Drawing.Size(66, 17)
        Me.radCabezas.TabIndex = 196
        Me.radCabezas.TabStop = True
        Me.radCabezas.Text = "Cabezas"
        Me.radCabezas.UseVisualStyleBackColor = True
        Me.radCabezas.Visible = False
        '
        'chkSolo1
        '
        Me.chkSolo1.AutoSize = True
        Me.chkSolo1.ForeColor = System.Drawing.Color.Red
        Me.chkSolo1.Location = New System.Drawing.Point(645, 167)
        Me.chkSolo1.Name = "chkSolo1"
        Me.chkSolo1.Size = New System.Drawing.Size(133, 17)
        Me.chkSolo1.TabIndex = 194
        Me.chkSolo1.Text = "Solo Enviar 1er página"
        Me.chkSolo1.UseVisualStyleBackColor = True
        '
        'txtCuantos
        '
        Me.txtCuantos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCuantos.BackColor = System.Drawing.SystemColors.Control
        Me.txtCuantos.ButtonVisible = False
        Me.txtCuantos.Fecha = New Date(CType(0, Long))
        Me.txtCuantos.Hora = Nothing
        Me.txtCuantos.Location = New System.Drawing.Point(696, 344)
        Me.txtCuantos.MaxCaracteres = 10
        Me.txtCuantos.Name = "txtCuantos"
        Me.txtCuantos.Oracion = False
        Me.txtCuantos.Password = False
        Me.txtCuantos.Size = New System.Drawing.Size(45, 20)
        Me.txtCuantos.TabIndex = 192
        Me.txtCuantos.Texto = "200"
        Me.txtCuantos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Entero
        Me.txtCuantos.Valor = 0
        '
        'txtMostrar
        '
        Me.txtMostrar.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMostrar.BackColor = System.Drawing.SystemColors.Control
        Me.txtMostrar.ButtonVisible = False
        Me.txtMostrar.Fecha = New Date(CType(0, Long))
        Me.txtMostrar.Hora = Nothing
        Me.txtMostrar.Location = New System.Drawing.Point(641, 60)
        Me.txtMostrar.MaxCaracteres = 10
        Me.txtMostrar.Name = "txtMostrar"
        Me.txtMostrar.Oracion = False
        Me.txtMostrar.Password = False
        Me.txtMostrar.Size = New System.Drawing.Size(76, 20)
        Me.txtMostrar.TabIndex = 190
        Me.txtMostrar.Texto = "1000"
        Me.txtMostrar.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Entero
        Me.txtMostrar.Valor = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(530, 251)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.Label6.TabIndex = 188
        Me.Label6.Text = "Revisar NC Autorizadas"
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(532, 354)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 13)
        Me.Label5.TabIndex = 189
        Me.Label5.Text = "Obtener Movimientos Hermanos"
        '
        'lblHoraFInal
        '
        Me.lblHoraFInal.AutoSize = True
        Me.lblHoraFInal.Location = New System.Drawing.Point(195, 419)
        Me.lblHoraFInal.Name = "lblHoraFInal"
        Me.lblHoraFInal.Size = New System.Drawing.Size(47, 13)
        Me.lblHoraFInal.TabIndex = 187
        Me.lblHoraFInal.Text = "Hora Fin"
        '
        'lblHoraInicial
        '
        Me.lblHoraInicial.AutoSize = True
        Me.lblHoraInicial.Location = New System.Drawing.Point(2, 419)
        Me.lblHoraInicial.Name = "lblHoraInicial"
        Me.lblHoraInicial.Size = New System.Drawing.Size(58, 13)
        Me.lblHoraInicial.TabIndex = 186
        Me.lblHoraInicial.Text = "Hora Inicio"
        '
        'lblPag
        '
        Me.lblPag.AutoSize = True
        Me.lblPag.Location = New System.Drawing.Point(572, 149)
        Me.lblPag.Name = "lblPag"
        Me.lblPag.Size = New System.Drawing.Size(58, 13)
        Me.lblPag.TabIndex = 185
        Me.lblPag.Text = "Total Pags"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(532, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 184
        Me.Label2.Text = "Registros por página"
        '
        'txtPaginas
        '
        Me.txtPaginas.Enabled = False
        Me.txtPaginas.Location = New System.Drawing.Point(641, 120)
        Me.txtPaginas.Name = "txtPaginas"
        Me.txtPaginas.Size = New System.Drawing.Size(76, 20)
        Me.txtPaginas.TabIndex = 183
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(577, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 182
        Me.Label4.Text = "Total Pags"
        '
        'txtRegs
        '
        Me.txtRegs.Enabled = False
        Me.txtRegs.Location = New System.Drawing.Point(641, 96)
        Me.txtRegs.Name = "txtRegs"
        Me.txtRegs.Size = New System.Drawing.Size(76, 20)
        Me.txtRegs.TabIndex = 181
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(577, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 180
        Me.Label3.Text = "Total Regs"
        '
        'btnProcesaAutorizadas
        '
        Me.btnProcesaAutorizadas.Location = New System.Drawing.Point(535, 297)
        Me.btnProcesaAutorizadas.Name = "btnProcesaAutorizadas"
        Me.btnProcesaAutorizadas.Size = New System.Drawing.Size(85, 24)
        Me.btnProcesaAutorizadas.TabIndex = 179
        Me.btnProcesaAutorizadas.Text = "Procesar"
        Me.btnProcesaAutorizadas.UseVisualStyleBackColor = True
        Me.btnProcesaAutorizadas.Visible = False
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(5, 54)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(505, 340)
        Me.grid.TabIndex = 178
        '
        'txtSucursal
        '
        Me.txtSucursal.Enabled = False
        Me.txtSucursal.Location = New System.Drawing.Point(601, 16)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(64, 20)
        Me.txtSucursal.TabIndex = 177
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(548, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 176
        Me.Label1.Text = "Sucursal"
        '
        'btnAutorizadas
        '
        Me.btnAutorizadas.Location = New System.Drawing.Point(535, 267)
        Me.btnAutorizadas.Name = "btnAutorizadas"
        Me.btnAutorizadas.Size = New System.Drawing.Size(85, 24)
        Me.btnAutorizadas.TabIndex = 173
        Me.btnAutorizadas.Text = "ObtenerAutorizadas"
        Me.btnAutorizadas.UseVisualStyleBackColor = True
        Me.btnAutorizadas.Visible = False
        '
        'btnEnviarAbonos
        '
        Me.btnEnviarAbonos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviarAbonos.Location = New System.Drawing.Point(413, 419)
        Me.btnEnviarAbonos.Name = "btnEnviarAbonos"
        Me.btnEnviarAbonos.Size = New System.Drawing.Size(97, 24)
        Me.btnEnviarAbonos.TabIndex = 172
        Me.btnEnviarAbonos.Text = "&Enviar"
        Me.btnEnviarAbonos.UseVisualStyleBackColor = True
        Me.btnEnviarAbonos.Visible = False
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Enabled = False
        Me.txtEmpresa.Location = New System.Drawing.Point(439, 16)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(71, 20)
        Me.txtEmpresa.TabIndex = 170
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(386, 18)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 169
        Me.lblEmpresa.Text = "Empresa"
        '
        'btnMostrarAbonos
        '
        Me.btnMostrarAbonos.Location = New System.Drawing.Point(310, 419)
        Me.btnMostrarAbonos.Name = "btnMostrarAbonos"
        Me.btnMostrarAbonos.Size = New System.Drawing.Size(97, 24)
        Me.btnMostrarAbonos.TabIndex = 168
        Me.btnMostrarAbonos.Text = "Mostrar Abonos"
        Me.btnMostrarAbonos.UseVisualStyleBackColor = True
        Me.btnMostrarAbonos.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 452)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(808, 24)
        Me.Panel1.TabIndex = 166
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(711, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(127, 12)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(236, 23)
        Me.pBar.TabIndex = 165
        '
        'chkUCompra
        '
        Me.chkUCompra.AutoSize = True
        Me.chkUCompra.Checked = True
        Me.chkUCompra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUCompra.Location = New System.Drawing.Point(19, 18)
        Me.chkUCompra.Name = "chkUCompra"
        Me.chkUCompra.Size = New System.Drawing.Size(102, 17)
        Me.chkUCompra.TabIndex = 164
        Me.chkUCompra.Text = "Sincronizar CXC"
        Me.chkUCompra.UseVisualStyleBackColor = True
        '
        'btnProcesar2
        '
        Me.btnProcesar2.Enabled = False
        Me.btnProcesar2.Image = My.Resources.Resources.process
        Me.btnProcesar2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcesar2.Location = New System.Drawing.Point(723, 370)
        Me.btnProcesar2.Name = "btnProcesar2"
        Me.btnProcesar2.Size = New System.Drawing.Size(76, 24)
        Me.btnProcesar2.TabIndex = 198
        Me.btnProcesar2.Text = "Procesar"
        Me.btnProcesar2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProcesar2.UseVisualStyleBackColor = True
        '
        'btnDesmarcarCxC
        '
        Me.btnDesmarcarCxC.Image = My.Resources.Resources.download
        Me.btnDesmarcarCxC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDesmarcarCxC.Location = New System.Drawing.Point(723, 187)
        Me.btnDesmarcarCxC.Name = "btnDesmarcarCxC"
        Me.btnDesmarcarCxC.Size = New System.Drawing.Size(76, 24)
        Me.btnDesmarcarCxC.TabIndex = 195
        Me.btnDesmarcarCxC.Text = "Desmarcar"
        Me.btnDesmarcarCxC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDesmarcarCxC.UseVisualStyleBackColor = True
        '
        'btnEliminarID
        '
        Me.btnEliminarID.Enabled = False
        Me.btnEliminarID.Image = My.Resources.Resources.download
        Me.btnEliminarID.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEliminarID.Location = New System.Drawing.Point(641, 408)
        Me.btnEliminarID.Name = "btnEliminarID"
        Me.btnEliminarID.Size = New System.Drawing.Size(76, 24)
        Me.btnEliminarID.TabIndex = 193
        Me.btnEliminarID.Text = "Eliminar IDs"
        Me.btnEliminarID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEliminarID.UseVisualStyleBackColor = True
        '
        'btnExportar
        '
        Me.btnExportar.Image = My.Resources.Resources._1378088890_export_excel1
        Me.btnExportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportar.Location = New System.Drawing.Point(535, 408)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(95, 24)
        Me.btnExportar.TabIndex = 191
        Me.btnExportar.Text = "Exportar Rejilla"
        Me.btnExportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'btnProcesar
        '
        Me.btnProcesar.Enabled = False
        Me.btnProcesar.Image = My.Resources.Resources.process
        Me.btnProcesar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcesar.Location = New System.Drawing.Point(641, 370)
        Me.btnProcesar.Name = "btnProcesar"
        Me.btnProcesar.Size = New System.Drawing.Size(76, 24)
        Me.btnProcesar.TabIndex = 175
        Me.btnProcesar.Text = "Procesar"
        Me.btnProcesar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProcesar.UseVisualStyleBackColor = True
        '
        'btnObtener
        '
        Me.btnObtener.Image = My.Resources.Resources.download
        Me.btnObtener.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnObtener.Location = New System.Drawing.Point(535, 370)
        Me.btnObtener.Name = "btnObtener"
        Me.btnObtener.Size = New System.Drawing.Size(95, 24)
        Me.btnObtener.TabIndex = 174
        Me.btnObtener.Text = "ObtenerMovs"
        Me.btnObtener.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnObtener.UseVisualStyleBackColor = True
        '
        'btnEnviar
        '
        Me.btnEnviar.Enabled = False
        Me.btnEnviar.Image = My.Resources.Resources.upload
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviar.Location = New System.Drawing.Point(641, 187)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(76, 24)
        Me.btnEnviar.TabIndex = 171
        Me.btnEnviar.Text = "&Enviar"
        Me.btnEnviar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnMostrarCxC
        '
        Me.btnMostrarCxC.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrarCxC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarCxC.Location = New System.Drawing.Point(535, 187)
        Me.btnMostrarCxC.Name = "btnMostrarCxC"
        Me.btnMostrarCxC.Size = New System.Drawing.Size(95, 24)
        Me.btnMostrarCxC.TabIndex = 167
        Me.btnMostrarCxC.Text = "Mostrar Movs"
        Me.btnMostrarCxC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMostrarCxC.UseVisualStyleBackColor = True
        '
        'frmSincronizarCxCSAPy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 476)
        Me.Controls.Add(Me.btnProcesar2)
        Me.Controls.Add(Me.radDetalles)
        Me.Controls.Add(Me.radCabezas)
        Me.Controls.Add(Me.btnDesmarcarCxC)
        Me.Controls.Add(Me.chkSolo1)
        Me.Controls.Add(Me.btnEliminarID)
        Me.Controls.Add(Me.txtCuantos)
        Me.Controls.Add(Me.btnExportar)
        Me.Controls.Add(Me.txtMostrar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblHoraFInal)
        Me.Controls.Add(Me.lblHoraInicial)
        Me.Controls.Add(Me.lblPag)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPaginas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRegs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnProcesaAutorizadas)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnProcesar)
        Me.Controls.Add(Me.btnAutorizadas)
        Me.Controls.Add(Me.btnObtener)
        Me.Controls.Add(Me.btnEnviarAbonos)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.btnMostrarAbonos)
        Me.Controls.Add(Me.btnMostrarCxC)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.chkUCompra)
        Me.Name = "frmSincronizarCxCSAPy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronización en la Nube, CxC"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnProcesar2 As System.Windows.Forms.Button
    Friend WithEvents radDetalles As System.Windows.Forms.RadioButton
    Friend WithEvents radCabezas As System.Windows.Forms.RadioButton
    Friend WithEvents btnDesmarcarCxC As System.Windows.Forms.Button
    Friend WithEvents chkSolo1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnEliminarID As System.Windows.Forms.Button
    Friend WithEvents txtCuantos As ClassLibrary1.UserControl1
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents txtMostrar As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHoraFInal As System.Windows.Forms.Label
    Friend WithEvents lblHoraInicial As System.Windows.Forms.Label
    Friend WithEvents lblPag As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPaginas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtRegs As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnProcesaAutorizadas As System.Windows.Forms.Button
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnProcesar As System.Windows.Forms.Button
    Friend WithEvents btnAutorizadas As System.Windows.Forms.Button
    Friend WithEvents btnObtener As System.Windows.Forms.Button
    Friend WithEvents btnEnviarAbonos As System.Windows.Forms.Button
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents btnMostrarAbonos As System.Windows.Forms.Button
    Friend WithEvents btnMostrarCxC As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents chkUCompra As System.Windows.Forms.CheckBox
End Class
