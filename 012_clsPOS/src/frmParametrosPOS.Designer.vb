<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametrosPOS
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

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
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFormato1 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCaja As ClassLibrary1.UserControl1
    Friend WithEvents chkFormasPago As System.Windows.Forms.CheckBox
    Friend WithEvents chkCorteCiego As System.Windows.Forms.CheckBox
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents chkCorteZ As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optActivos As System.Windows.Forms.RadioButton
    Friend WithEvents optPagados As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radTermica As System.Windows.Forms.RadioButton
    Friend WithEvents radGenerica As System.Windows.Forms.RadioButton
    Friend WithEvents chkTA As System.Windows.Forms.CheckBox
    Friend WithEvents btnTA As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents optCajero As System.Windows.Forms.RadioButton
    Friend WithEvents optDia As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents optCobro As System.Windows.Forms.RadioButton
    Friend WithEvents optVentaCobro As System.Windows.Forms.RadioButton
    Friend WithEvents optVentas As System.Windows.Forms.RadioButton
    Friend WithEvents txtFormato2 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota2 As System.Windows.Forms.Label
    Friend WithEvents txtFormato3 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota3 As System.Windows.Forms.Label
    Friend WithEvents txtFormato4 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota4 As System.Windows.Forms.Label
    Friend WithEvents txtFormato5 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota5 As System.Windows.Forms.Label
    Friend WithEvents txtFormato6 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota6 As System.Windows.Forms.Label
    Friend WithEvents txtFormato7 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota7 As System.Windows.Forms.Label
    Friend WithEvents txtFormato8 As ClassLibrary1.UserControl1
    Friend WithEvents lblNota8 As System.Windows.Forms.Label
    Friend WithEvents radConsecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents radReiniciar As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPromociones As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents optPreguntar As System.Windows.Forms.RadioButton
    Friend WithEvents optSiempre As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCaracteres As ClassLibrary1.UserControl1
    Friend WithEvents lblCaracteres As System.Windows.Forms.Label
    Friend WithEvents chkAbiertas As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrande As System.Windows.Forms.CheckBox
    Friend WithEvents chkCredito As System.Windows.Forms.CheckBox
    Friend WithEvents chkBascula As System.Windows.Forms.CheckBox
    Friend WithEvents ComboPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblPuerto As System.Windows.Forms.Label
    Friend WithEvents chkAutoConversiones As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEliminar As System.Windows.Forms.TextBox
    Friend WithEvents chkTallasColores As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloud As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoretiros As System.Windows.Forms.CheckBox
    Friend WithEvents txtMonto As ClassLibrary1.UserControl1
    Friend WithEvents btnMontos As System.Windows.Forms.Button
    Friend WithEvents chkMultiples As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbajo As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrecio As System.Windows.Forms.CheckBox
    Friend WithEvents btnEtiquetaBascula As System.Windows.Forms.Button
    Friend WithEvents chkEtiquetas As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgrupar As System.Windows.Forms.CheckBox
    Friend WithEvents txtEditar As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnClock As System.Windows.Forms.Button
    Friend WithEvents chkCliente As System.Windows.Forms.CheckBox
    Friend WithEvents btnConfTicket As System.Windows.Forms.Button
    Friend WithEvents chkCerrarVenta As System.Windows.Forms.CheckBox
    Friend WithEvents chkApertura As System.Windows.Forms.CheckBox
    Friend WithEvents chkComision As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdicionales As System.Windows.Forms.CheckBox
    Friend WithEvents chkMantenerAbiertas As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkSinCorte As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiaPrevio As System.Windows.Forms.CheckBox
    Friend WithEvents chkCxCPOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkBarraPOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkFormatoCXC As System.Windows.Forms.CheckBox
    Friend WithEvents txtFormatoCxC As ClassLibrary1.UserControl1
    Friend WithEvents chkCascada As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCanceladas As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgruparNota As System.Windows.Forms.CheckBox
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalesLinea As System.Windows.Forms.CheckBox
    Friend WithEvents optNoImprimir As System.Windows.Forms.RadioButton
    Friend WithEvents btnConfCorreo As System.Windows.Forms.Button
    Friend WithEvents chkCobrador As System.Windows.Forms.CheckBox
    Friend WithEvents txtCancelar As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkCorreos As System.Windows.Forms.CheckBox
    Friend WithEvents txtEnviarA As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDevoluciones As System.Windows.Forms.TextBox
End Class
