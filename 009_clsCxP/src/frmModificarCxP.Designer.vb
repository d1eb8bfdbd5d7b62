<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModificarCxP
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlDatos = New System.Windows.Forms.Panel()
        Me.lblEstado = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblConcepto = New System.Windows.Forms.Label()
        Me.txtConcepto = New ClassLibrary1.UserControl1()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.txtDocumento = New ClassLibrary1.UserControl1()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblFechaV = New System.Windows.Forms.Label()
        Me.txtFechaV = New ClassLibrary1.UserControl1()
        Me.lblMonto = New System.Windows.Forms.Label()
        Me.txtMonto = New ClassLibrary1.UserControl1()
        Me.lblIVA = New System.Windows.Forms.Label()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.txtObservaciones = New ClassLibrary1.UserControl1()
        Me.pnlDatos.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblConcepto
        '
        Me.lblConcepto.AutoSize = True
        Me.lblConcepto.Location = New System.Drawing.Point(10, 13)
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Text = "Concepto"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(110, 10)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(150, 20)
        Me.txtConcepto.TabIndex = 0
        Me.txtConcepto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtConcepto.ButtonVisible = False
        Me.txtConcepto.Enabled = False
        Me.pnlDatos.Controls.Add(Me.lblConcepto)
        Me.pnlDatos.Controls.Add(Me.txtConcepto)
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.Location = New System.Drawing.Point(10, 39)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Text = "Proveedor"
        '
        'txtProveedor
        '
        Me.txtProveedor.Location = New System.Drawing.Point(110, 36)
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Size = New System.Drawing.Size(360, 20)
        Me.txtProveedor.TabIndex = 1
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtProveedor.ButtonVisible = False
        Me.txtProveedor.Enabled = False
        Me.pnlDatos.Controls.Add(Me.lblProveedor)
        Me.pnlDatos.Controls.Add(Me.txtProveedor)
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(10, 65)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Text = "Referencia"
        '
        'txtReferencia
        '
        Me.txtReferencia.Location = New System.Drawing.Point(110, 62)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(360, 20)
        Me.txtReferencia.TabIndex = 2
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Enabled = False
        Me.pnlDatos.Controls.Add(Me.lblReferencia)
        Me.pnlDatos.Controls.Add(Me.txtReferencia)
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.Location = New System.Drawing.Point(10, 91)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Text = "Documento"
        '
        'txtDocumento
        '
        Me.txtDocumento.Location = New System.Drawing.Point(110, 88)
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Size = New System.Drawing.Size(360, 20)
        Me.txtDocumento.TabIndex = 3
        Me.txtDocumento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtDocumento.ButtonVisible = False
        Me.pnlDatos.Controls.Add(Me.lblDocumento)
        Me.pnlDatos.Controls.Add(Me.txtDocumento)
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(10, 117)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(110, 114)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(150, 20)
        Me.txtFecha.TabIndex = 4
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.ButtonVisible = False
        Me.pnlDatos.Controls.Add(Me.lblFecha)
        Me.pnlDatos.Controls.Add(Me.txtFecha)
        '
        'lblFechaV
        '
        Me.lblFechaV.AutoSize = True
        Me.lblFechaV.Location = New System.Drawing.Point(10, 143)
        Me.lblFechaV.Name = "lblFechaV"
        Me.lblFechaV.Text = "Vencimiento"
        '
        'txtFechaV
        '
        Me.txtFechaV.Location = New System.Drawing.Point(110, 140)
        Me.txtFechaV.Name = "txtFechaV"
        Me.txtFechaV.Size = New System.Drawing.Size(150, 20)
        Me.txtFechaV.TabIndex = 5
        Me.txtFechaV.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaV.ButtonVisible = False
        Me.pnlDatos.Controls.Add(Me.lblFechaV)
        Me.pnlDatos.Controls.Add(Me.txtFechaV)
        '
        'lblMonto
        '
        Me.lblMonto.AutoSize = True
        Me.lblMonto.Location = New System.Drawing.Point(10, 169)
        Me.lblMonto.Name = "lblMonto"
        Me.lblMonto.Text = "Monto"
        '
        'txtMonto
        '
        Me.txtMonto.Location = New System.Drawing.Point(110, 166)
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(150, 20)
        Me.txtMonto.TabIndex = 6
        Me.txtMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtMonto.ButtonVisible = False
        Me.pnlDatos.Controls.Add(Me.lblMonto)
        Me.pnlDatos.Controls.Add(Me.txtMonto)
        '
        'lblIVA
        '
        Me.lblIVA.AutoSize = True
        Me.lblIVA.Location = New System.Drawing.Point(10, 195)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Text = "IVA"
        '
        'txtIVA
        '
        Me.txtIVA.Location = New System.Drawing.Point(110, 192)
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Size = New System.Drawing.Size(150, 20)
        Me.txtIVA.TabIndex = 7
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtIVA.ButtonVisible = False
        Me.pnlDatos.Controls.Add(Me.lblIVA)
        Me.pnlDatos.Controls.Add(Me.txtIVA)
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(10, 221)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Text = "Observaciones"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(110, 218)
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(360, 20)
        Me.txtObservaciones.TabIndex = 8
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtObservaciones.ButtonVisible = False
        Me.pnlDatos.Controls.Add(Me.lblObservaciones)
        Me.pnlDatos.Controls.Add(Me.txtObservaciones)
        '
        'pnlDatos
        '
        Me.pnlDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDatos.Name = "pnlDatos"
        Me.pnlDatos.TabIndex = 0
        '
        'lblEstado
        '
        Me.lblEstado.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEstado.ForeColor = System.Drawing.Color.Red
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(490, 18)
        Me.lblEstado.Text = ""
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(490, 24)
        Me.Panel1.TabIndex = 1
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmModificarCxP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(490, 292)
        Me.Controls.Add(Me.pnlDatos)
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmModificarCxP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modificar movimiento de CxP"
        Me.pnlDatos.ResumeLayout(False)
        Me.pnlDatos.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDatos As System.Windows.Forms.Panel
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblConcepto As System.Windows.Forms.Label
    Friend WithEvents txtConcepto As ClassLibrary1.UserControl1
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents lblDocumento As System.Windows.Forms.Label
    Friend WithEvents txtDocumento As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents lblFechaV As System.Windows.Forms.Label
    Friend WithEvents txtFechaV As ClassLibrary1.UserControl1
    Friend WithEvents lblMonto As System.Windows.Forms.Label
    Friend WithEvents txtMonto As ClassLibrary1.UserControl1
    Friend WithEvents lblIVA As System.Windows.Forms.Label
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
End Class
