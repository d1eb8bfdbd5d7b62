<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPoliticas2021
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblClaveP = New System.Windows.Forms.Label
        Me.lblClaveP.Name = "lblClaveP"
        Me.lblClaveP.Text = "Clave"
        Me.lblClaveP.Location = New System.Drawing.Point(12, 15)
        Me.lblClaveP.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblClaveP)
        Me.txtClaveP = New System.Windows.Forms.TextBox
        Me.txtClaveP.Name = "txtClaveP"
        Me.txtClaveP.Location = New System.Drawing.Point(110, 12)
        Me.txtClaveP.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtClaveP)
        Me.lblPromo = New System.Windows.Forms.Label
        Me.lblPromo.Name = "lblPromo"
        Me.lblPromo.Text = "Descripción"
        Me.lblPromo.Location = New System.Drawing.Point(12, 45)
        Me.lblPromo.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblPromo)
        Me.txtPromo = New System.Windows.Forms.TextBox
        Me.txtPromo.Name = "txtPromo"
        Me.txtPromo.Location = New System.Drawing.Point(110, 42)
        Me.txtPromo.Size = New System.Drawing.Size(300, 22)
        Me.Controls.Add(Me.txtPromo)
        Me.chkActiva = New System.Windows.Forms.CheckBox
        Me.chkActiva.Name = "chkActiva"
        Me.chkActiva.Text = "Activa"
        Me.chkActiva.Checked = True
        Me.chkActiva.Location = New System.Drawing.Point(110, 72)
        Me.chkActiva.Size = New System.Drawing.Size(90, 22)
        Me.Controls.Add(Me.chkActiva)
        Me.chkVigencia = New System.Windows.Forms.CheckBox
        Me.chkVigencia.Name = "chkVigencia"
        Me.chkVigencia.Text = "Vigencia"
        Me.chkVigencia.Location = New System.Drawing.Point(210, 72)
        Me.chkVigencia.Size = New System.Drawing.Size(90, 22)
        Me.Controls.Add(Me.chkVigencia)
        Me.dtpFechaI = New System.Windows.Forms.DateTimePicker
        Me.dtpFechaI.Name = "dtpFechaI"
        Me.dtpFechaI.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFechaI.Location = New System.Drawing.Point(110, 100)
        Me.dtpFechaI.Size = New System.Drawing.Size(140, 22)
        Me.Controls.Add(Me.dtpFechaI)
        Me.dtpFechaF = New System.Windows.Forms.DateTimePicker
        Me.dtpFechaF.Name = "dtpFechaF"
        Me.dtpFechaF.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFechaF.Location = New System.Drawing.Point(270, 100)
        Me.dtpFechaF.Size = New System.Drawing.Size(140, 22)
        Me.Controls.Add(Me.dtpFechaF)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(230, 136)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(325, 136)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(430, 176)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPoliticas2021"
        Me.Text = "Política de oferta 2021"
    End Sub

    Friend WithEvents lblClaveP As System.Windows.Forms.Label
    Friend WithEvents txtClaveP As System.Windows.Forms.TextBox
    Friend WithEvents lblPromo As System.Windows.Forms.Label
    Friend WithEvents txtPromo As System.Windows.Forms.TextBox
    Friend WithEvents chkActiva As System.Windows.Forms.CheckBox
    Friend WithEvents chkVigencia As System.Windows.Forms.CheckBox
    Friend WithEvents dtpFechaI As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaF As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
