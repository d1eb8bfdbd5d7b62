<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartida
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtCantidad = New ClassLibrary1.UserControl1()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCosto = New ClassLibrary1.UserControl1()
        Me.lblCosto = New System.Windows.Forms.Label()
        Me.txtDescto = New ClassLibrary1.UserControl1()
        Me.lblDescto = New System.Windows.Forms.Label()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.lblIVA = New System.Windows.Forms.Label()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.lblIEPS = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescripcion.Location = New System.Drawing.Point(12, 12)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(300, 28)
        '
        'lblCantidad
        '
        Me.lblCantidad.Location = New System.Drawing.Point(12, 54)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(110, 20)
        Me.lblCantidad.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(130, 50)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(120, 28)
        Me.txtCantidad.TabIndex = 0
        Me.txtCantidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        '
        'lblCosto
        '
        Me.lblCosto.Location = New System.Drawing.Point(12, 90)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Size = New System.Drawing.Size(110, 20)
        Me.lblCosto.Text = "Costo"
        '
        'txtCosto
        '
        Me.txtCosto.Location = New System.Drawing.Point(130, 86)
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Size = New System.Drawing.Size(120, 28)
        Me.txtCosto.TabIndex = 1
        Me.txtCosto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        '
        'lblDescto
        '
        Me.lblDescto.Location = New System.Drawing.Point(12, 126)
        Me.lblDescto.Name = "lblDescto"
        Me.lblDescto.Size = New System.Drawing.Size(110, 20)
        Me.lblDescto.Text = "% Descuento"
        '
        'txtDescto
        '
        Me.txtDescto.Location = New System.Drawing.Point(130, 122)
        Me.txtDescto.Name = "txtDescto"
        Me.txtDescto.Size = New System.Drawing.Size(120, 28)
        Me.txtDescto.TabIndex = 2
        Me.txtDescto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        '
        'lblIVA
        '
        Me.lblIVA.Location = New System.Drawing.Point(12, 162)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Size = New System.Drawing.Size(110, 20)
        Me.lblIVA.Text = "% IVA"
        '
        'txtIVA
        '
        Me.txtIVA.Location = New System.Drawing.Point(130, 158)
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Size = New System.Drawing.Size(120, 28)
        Me.txtIVA.TabIndex = 3
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        '
        'lblIEPS
        '
        Me.lblIEPS.Location = New System.Drawing.Point(12, 198)
        Me.lblIEPS.Name = "lblIEPS"
        Me.lblIEPS.Size = New System.Drawing.Size(110, 20)
        Me.lblIEPS.Text = "% IEPS"
        '
        'txtIEPS
        '
        Me.txtIEPS.Location = New System.Drawing.Point(130, 194)
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Size = New System.Drawing.Size(120, 28)
        Me.txtIEPS.TabIndex = 4
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDecimal
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(130, 236)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(85, 30)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(225, 236)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(85, 30)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "&Cerrar"
        '
        'frmPartida
        '
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(324, 278)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.lblCantidad)
        Me.Controls.Add(Me.txtCosto)
        Me.Controls.Add(Me.lblCosto)
        Me.Controls.Add(Me.txtDescto)
        Me.Controls.Add(Me.lblDescto)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.lblIVA)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.lblIEPS)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPartida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Partida"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As ClassLibrary1.UserControl1
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCosto As ClassLibrary1.UserControl1
    Friend WithEvents lblCosto As System.Windows.Forms.Label
    Friend WithEvents txtDescto As ClassLibrary1.UserControl1
    Friend WithEvents lblDescto As System.Windows.Forms.Label
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents lblIVA As System.Windows.Forms.Label
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents lblIEPS As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
