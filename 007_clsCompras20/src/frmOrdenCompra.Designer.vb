<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdenCompra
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtDescuentoGeneral As ClassLibrary1.UserControl1
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents cboDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnProveedor As System.Windows.Forms.Button
    Friend WithEvents txtFechaVencimiento As ClassLibrary1.UserControl1
    Friend WithEvents lblFechaVencimiento As System.Windows.Forms.Label
    Friend WithEvents lblDiasCredito As System.Windows.Forms.Label
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents txtlimCredito As ClassLibrary1.UserControl1
    Friend WithEvents lblExistencia As System.Windows.Forms.Label
    Friend WithEvents txtPartidas As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtArticulos As ClassLibrary1.UserControl1
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents txtMontoMax As ClassLibrary1.UserControl1
    Friend WithEvents lblLim As System.Windows.Forms.Label
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldoGrupo As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents lblAfectoCxP As System.Windows.Forms.Label
    Friend WithEvents txtPDescto As ClassLibrary1.UserControl1
    Friend WithEvents lblPDescto As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblAbierta As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtCosto As ClassLibrary1.UserControl1
    Friend WithEvents txtCantidad As ClassLibrary1.UserControl1
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents lblCosto As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents tmrCantidad As System.Windows.Forms.Timer
    Friend WithEvents tmrPrecio As System.Windows.Forms.Timer
    Friend WithEvents tmrCodigo As System.Windows.Forms.Timer
    Friend WithEvents tmrMensaje As System.Windows.Forms.Timer
    Friend WithEvents tmrLimpiar As System.Windows.Forms.Timer
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Borde As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents txtIEPSP As ClassLibrary1.UserControl1
    Friend WithEvents lblPIEPS As System.Windows.Forms.Label
    Friend WithEvents txtIVAP As ClassLibrary1.UserControl1
    Friend WithEvents lblPIVA As System.Windows.Forms.Label
    Friend WithEvents chkIVA As System.Windows.Forms.CheckBox
    Friend WithEvents chkDescuento As System.Windows.Forms.CheckBox
End Class
